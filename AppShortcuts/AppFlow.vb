' Holds the program-wide constants (grid column and sheet row positions, file and folder names,
' size ceilings, server endpoints) and shared state, and runs the whole application lifetime from
' Main. Main fixes the startup order: aZza_Pre detects a first run, aZza_Ini writes defaults,
' aZza_RegGet overwrites them where the registry holds a value, aZza_Set derives feature flags and
' limits from the edition and period just read, and the license routines then adjust those
' results. Forms open one after another, and after each one Main reads the shared q1Flw string,
' which forms and the cloud start and stop routines set to "end" (or "abt") to cut the run short.
' On a normal close, the cloud end routine, the registry write and the local-data save run before
' the common cleanup at ExitRoutine.
Option Strict Off
Option Explicit On

''' <summary>
''' As a Module, every member is shared and lives for the whole process; the routines here work
''' mostly on fields held in AppCommon, AppUtility and LocalSettings rather than on local state.
''' </summary>
Module AppFlow

	'@------------------------------------------------------------------------------
	'　共通宣言（Public）
	'-------------------------------------------------------------------------------
	'
	'*** アプリケーション基本情報 ***
	'
	Public Const z1AppId As String = "mib8"
	''' <summary>
	''' Passed as the display name to the single-instance check, the drive check, the OS check and
	''' the Upx control data, so all of them receive the same title text.
	''' </summary>
	Public Const z1AppNme As String = "『見積番８』"
	Public Const z1AppTtl As String = "バックアップ強化で安心の、見積書／請求書作成ソフト"
	''' <summary>
	''' Passed whole to aSky_SetApp, while the update check in Main receives it only through
	''' q_StrLft(z1AppVer, 8, 0).
	''' </summary>
	Public Const z1AppVer As String = "8.0.2.07.a"
	Public Const z1AppCpy As String = "Copyright(C) 1993-2023 LorsaVik Laboratory."

	'
	'*** 列位置番号定数 ***
	'
	'○明細行
	Public Const z1ColAamPrw As Integer = 1		'列位置：[*]
	''' <summary>
	''' Detail-grid columns are numbered 1 to 25 with no gaps, starting from the marker column; the
	''' default width list qClpAamCW in aZza_Ini has exactly 25 entries in the same order, so adding
	''' or moving a column means renumbering the later constants and editing that list together.
	''' </summary>
	Public Const z1ColAamPrp As Integer = 2		'列位置：[行属性]
	Public Const z1ColAamHin1 As Integer = 3		'列位置：[品名１]
	Public Const z1ColAamHin2 As Integer = 4		'列位置：[品名２]
	Public Const z1ColAamSuu1 As Integer = 5		'列位置：[数量]
	Public Const z1ColAamTni1 As Integer = 6		'列位置：[単位１]
	Public Const z1ColAamTnk As Integer = 7		'列位置：[単価]
	Public Const z1ColAamKin As Integer = 8		'列位置：[金額]
	Public Const z1ColAamTek As Integer = 9		'列位置：[摘要]
	Public Const z1ColAamSuu2 As Integer = 10		'列位置：[数量予備]
	Public Const z1ColAamTni2 As Integer = 11		'列位置：[単位２]
	Public Const z1ColAamOboe As Integer = 12		'列位置：[行覚書]
	Public Const z1ColAamTax As Integer = 13		'列位置：[税区分]
	''' <summary>
	''' Its position takes the 14th entry of qClpAamCW and of qClpMasMCW, which is 0 in both, so the
	''' column starts hidden.
	''' </summary>
	Public Const z1ColAamExt0 As Integer = 14		'列位置：[Ext0]
	Public Const z1ColAamHyo As Integer = 15		'列位置：[標準価格]
	Public Const z1ColAamGenTnk As Integer = 16	'列位置：[原価単価]
	Public Const z1ColAamGenKin As Integer = 17	'列位置：[原価金額]
	Public Const z1ColAamAraTnk As Integer = 18	'列位置：[粗利単価]
	Public Const z1ColAamAraKin As Integer = 19	'列位置：[粗利金額]
	Public Const z1ColAamAraRte As Integer = 20	'列位置：[粗利率]
	''' <summary>
	''' Ext1 and Ext2 take the 21st and 22nd entries of qClpAamCW, both 0, so they also start
	''' hidden.
	''' </summary>
	Public Const z1ColAamExt1 As Integer = 21		'列位置：[Ext1]
	Public Const z1ColAamExt2 As Integer = 22		'列位置：[Ext2]
	Public Const z1ColAamMasCll As Integer = 23	'列位置：[マスター処理単位]
	Public Const z1ColAamMasReg As Integer = 24	'列位置：[マスター登録済行]
	Public Const z1ColAamMasEdt As Integer = 25	'列位置：[マスター編集済行]

	'
	'*** 内部処理行作業用エリア定数 ***
	'
	'○***_Aarシート行位置
	Public Const z1ColAarPrw As Integer = 1		'列位置：[*]
	''' <summary>
	''' Work-area sheet columns 1 to 5; the last three carry the same master unit, registered and
	''' edited roles as detail columns 23 to 25.
	''' </summary>
	Public Const z1ColAarInp As Integer = 2		'列位置：[一次データ]
	Public Const z1ColAarMasCll As Integer = 3	'列位置：[マスター処理単位]
	Public Const z1ColAarMasReg As Integer = 4	'列位置：[マスター登録済行]
	Public Const z1ColAarMasEdt As Integer = 5	'列位置：[マスター編集済行]
	'
	'○***_Aasシート列位置
	Public Const z1ColAasExt0 As Integer = 1		'列位置：Ext0
	''' <summary>
	''' Sheet columns run 1 to 21 with no gaps, ending with z1ColAasIdz.
	''' </summary>
	Public Const z1ColAasAnk As Integer = 2		'列位置：AnkNum
	Public Const z1ColAasObo1 As Integer = 3		'列位置：Obo1
	Public Const z1ColAasObo2 As Integer = 4		'列位置：Obo2
	Public Const z1ColAasMrkR As Integer = 5		'列位置：MrkR
	Public Const z1ColAasMrkI As Integer = 6		'列位置：MrkI
	Public Const z1ColAasNbr As Integer = 7		'列位置：Nbr
	Public Const z1ColAasNme1 As Integer = 8		'列位置：Nme1
	Public Const z1ColAasNme2 As Integer = 9		'列位置：Nme2
	Public Const z1ColAasNme3 As Integer = 10		'列位置：Nme3
	Public Const z1ColAasDteMit As Integer = 11	'列位置：DteMit
	Public Const z1ColAasDteSei As Integer = 12	'列位置：DteSei
	Public Const z1ColAasAamPgeS As Integer = 13	'列位置：AamPgeS
	Public Const z1ColAasSumInc As Integer = 14	'列位置：SumInc
	Public Const z1ColAasSumNon As Integer = 15	'列位置：SumNon
	Public Const z1ColAasSumTax As Integer = 16	'列位置：SumTax
	Public Const z1ColAasUpd As Integer = 17		'列位置：Upd
	Public Const z1ColAasDcp As Integer = 18		'列位置：Dcp
	Public Const z1ColAasExtA As Integer = 19		'列位置：ExtA
	Public Const z1ColAasExtB As Integer = 20		'列位置：ExtB
	Public Const z1ColAasIdz As Integer = 21		'列位置：IdzCpy
	'
	'○***_Aafシート行位置
	Public Const z1RowAafAnk As Integer = 1		'行位置：AnkNum
	Public Const z1RowAafOboe1 As Integer = 2		'行位置：Oboe1
	Public Const z1RowAafOboe2 As Integer = 3		'行位置：Oboe2
	Public Const z1RowAafEra As Integer = 4		'行位置：CheckEra
	Public Const z1RowAafTaxKnd As Integer = 5	'行位置：TaxKnd
	Public Const z1RowAafTaxFra As Integer = 6	'行位置：TaxFra
	''' <summary>
	''' Row numbers jump from 6 to 9 here, so rows 7 and 8 of that sheet have no constant in this
	''' module.
	''' </summary>
	Public Const z1RowAafTaxNum As Integer = 9	'行位置：TaxNum
	Public Const z1RowAafFraKnd As Integer = 10	'行位置：FraKnd
	Public Const z1RowAafFraMny As Integer = 11	'行位置：FraMny
	Public Const z1RowAafSelPrf As Integer = 12	'行位置：SelPrf
	Public Const z1RowAafSirCop As Integer = 13	'行位置：SirCop
	Public Const z1RowAafSelCop As Integer = 14	'行位置：SelCop
	Public Const z1RowAafAamRowS As Integer = 15	'行位置：AamRowS
	Public Const z1RowAafAamAddS As Integer = 16	'行位置：AamAddS
	Public Const z1RowAafNebGen As Integer = 17	'行位置：NebGen
	Public Const z1RowAafNebAra As Integer = 18	'行位置：NebAra
	Public Const z1RowAafArkRte As Integer = 19	'行位置：ArkRte
	Public Const z1RowAafMrkR As Integer = 20		'行位置：MrkR
	Public Const z1RowAafMrkI As Integer = 21		'行位置：MrkI
	'
	'○***_Aafxシート行位置
	Public Const z1RowAaf2Suu As Integer = 1			'行位置：Suu
	''' <summary>
	''' Rows 1 to 11: ten value rows followed by the button row at 11.
	''' </summary>
	Public Const z1RowAaf2Tnk As Integer = 2			'行位置：Tnk
	Public Const z1RowAaf2Kin As Integer = 3			'行位置：Kin
	Public Const z1RowAaf2Suu2 As Integer = 4			'行位置：Suu2
	Public Const z1RowAaf2Hyo As Integer = 5			'行位置：Hyo
	Public Const z1RowAaf2GenTnk As Integer = 6	'行位置：GenTnk
	Public Const z1RowAaf2GenKin As Integer = 7	'行位置：GenKin
	Public Const z1RowAaf2AraTnk As Integer = 8	'行位置：AraTnk
	Public Const z1RowAaf2AraKin As Integer = 9	'行位置：AraKin
	Public Const z1RowAaf2AraRte As Integer = 10	'行位置：AraRte
	Public Const z1RowAaf2Btn As Integer = 11		'行位置：Btn
	'
	'○***_Aaoシート行位置
	Public Const z1RowAaoNbr As Integer = 1		'行位置：Nbr
	''' <summary>
	''' Rows 1 to 12 with no gaps; z1Aao1RowS below equals the last of them, Obo at 12.
	''' </summary>
	Public Const z1RowAaoZip As Integer = 2		'行位置：Zip
	Public Const z1RowAaoAdr1 As Integer = 3		'行位置：Adr1
	Public Const z1RowAaoAdr2 As Integer = 4		'行位置：Adr2
	Public Const z1RowAaoAdr3 As Integer = 5		'行位置：Adr3
	Public Const z1RowAaoNme1 As Integer = 6		'行位置：Nme1
	Public Const z1RowAaoNme2 As Integer = 7		'行位置：Nme2
	Public Const z1RowAaoNme3 As Integer = 8		'行位置：Nme3
	Public Const z1RowAaoTel As Integer = 9		'行位置：Tel1
	Public Const z1RowAaoMal As Integer = 10		'行位置：Mal
	Public Const z1RowAaoUrl As Integer = 11		'行位置：Url
	Public Const z1RowAaoObo As Integer = 12		'行位置：Obo
	'
	Public Const z1Aao1RowS As Integer = 12		'Aao1Sht行総数
	Public Const z1Aao2RowS As Integer = 10		'Aao2Sht行総数
	'
	Public Const z1BunS As Integer = 9			'分割（数による分割行数／後続／計）
	Public Const z1CopRowS As Integer = 11		'説明行数
	''' <summary>
	''' A day-count ceiling for the cloud document-presentation period.
	''' </summary>
	Public Const z1DcpLmt As Integer = 61			'書類クラウド提示期限「日数」標準最大値
	Public Const z1ExeDbx As String = "dbx1.exe"	'使用部品（DBXソフト用）
	Public Const z1FilHed As String = "mib8x"		'使用部品（クラウド）２
	Public Const z1FilHlp As String = "mib8.chm"	'ヘルプファイル名
	Public Const z1FilPay As String = "mib8pay.txt"	'有料サービス
	Public Const z1FilInf As String = "mib8inf.dat"	'制限解除情報ファイル
	Public Const z1FilMnt As String = "mib8mnt.dat"	'メンテ固定処理用ファイル
	''' <summary>
	''' The folder constants end in a backslash, so Main and aZza_Ini append them straight after
	''' q_AppPth(True) and a file name can follow the result directly.
	''' </summary>
	Public Const z1FolDatE As String = "date\"	'データ格納フォルダ名（標準環境）
	Public Const z1FolDatF As String = "datf\"	'データ格納フォルダ名（Fileモデル環境）
	Public Const z1FolDatS As String = "dats\"	'データ格納フォルダ名（Fileモデル正規データ）
	Public Const z1FolTmp As String = "tmp\"		'一時格納フォルダ名
	Public Const z1FolTpl As String = "tpl\"		'テンプレート格納フォルダ名
	''' <summary>
	''' Also the default MDI height set in aZza_Ini, and the value aZza_Set assigns to
	''' o1Max.nAasRowS for editions other than "hyp".
	''' </summary>
	Public Const z1FrmMinHei As Integer = 800		'フォームサイズ// 集約範囲
	''' <summary>
	''' Also the default MDI width in aZza_Ini; aZza_RegGet keeps it when the stored width is
	''' missing or not positive.
	''' </summary>
	Public Const z1FrmMinWid As Integer = 840		'フォームサイズ// 集約範囲
	Public Const z1Pge As String = "P"			'ページマーク
	Public Const z1PrfColS As Integer = 14		'定型設定列数
	Public Const z1PrfRowS As Integer = 110		'定型設定行数
	Public Const z1PwdMdb As String = "mib8pwd"	'データベースパスワード
	Public Const z1SrtNew As String = "＜新規作成順＞"	'ソート条件＜新規作成順＞
	Public Const z1SrtNon As String = "＜指定なし＞"	'ソート条件＜指定なし＞
	''' <summary>
	''' aZza_Set starts o1Max.nGrpS at this value before the edition and period lower it (20 for
	''' non-"hyp", 1 for the trial period), and Main passes it to aSky_SetApp.
	''' </summary>
	Public Const z1StdGrpS As Integer = 80		'標準グループ総数
	''' <summary>
	''' q1TaxNumA is sized to z1TaxNumS + 1, and aZza_Ini fills exactly indices 1 to 6, leaving 0
	''' and 7 as Nothing.
	''' </summary>
	Public Const z1TaxNumS As Integer = 6			'消費税選択範囲
	Public Const z1UltAarOneRowS As Integer = 12	'Aarの１行分の項目数
	''' <summary>
	''' The Ult values are hard ceilings that size arrays in aZza_Ini (q1CopStyA, q1CtgA, q1PrfNmeA)
	''' with one spare slot; every per-edition limit aZza_Set and aZza_LicCst assign stays below
	''' them, e.g. nJmpAas at most 100 against 999 and nPrfS at most 12 against 20.
	''' </summary>
	Public Const z1UltJumpAas As Integer = 999	'限界ジャンプ数（明細）
	Public Const z1UltJumpPrv As Integer = 99		'限界ジャンプ数（プレビュー）
	Public Const z1UltCop As Integer = 99			'限界自社情報スタイル数
	Public Const z1UltCtg As Integer = 999		'限界カテゴリー数
	''' <summary>
	''' Twelve matches the qFilLgo01 to qFilLgo12 fields cleared in aZza_Ini; o1Max.nLgoS is set to
	''' 6 or less.
	''' </summary>
	Public Const z1UltLgo As Integer = 12			'限界ロゴフックアップ数
	Public Const z1UltMasS As Integer = 200000	'限界マスター登録数
	''' <summary>
	''' aZza_Ini loops 1 to z1UltPrf and routes each index through a Select with cases 1 to 20 onto
	''' qClp01 to qClp20, so an index above 20 would fall through that Select and its text would be
	''' dropped.
	''' </summary>
	Public Const z1UltPrf As Integer = 20			'限界定型設定数
	Public Const z1UrlTop As String = "https://www.vendor-site.example/"	'URL（弊社サイト）トップページ
	Public Const z1UrlBfr As String = "https://www.vendor-site.example/qfrm/SslBfr.html"	'URL（弊社サイト）ご購入前の質問
	Public Const z1UrlQst As String = "https://www.vendor-site.example/qfrm/SslUsr.html"	'URL（弊社サイト）ご購入後の質問
	Public Const z1UrlReg As String = "https://www.vendor-site.example/qfrm/SslReg.html"	'URL（弊社サイト）ご利用登録
	Public Const z1UrlSec As String = "https://www.vendor-site.example/bas/BasSec.html"	'URL（弊社サイト）セキュリティポリシー
	Public Const z1UrlMib As String = "https://www.vendor-site.example/mib8/"	'URL（弊社サイト）製品案内
	Public Const z1UrlBuy As String = "https://www.vendor-site.example/mib8/MibBuy.html"	'URL（弊社サイト）ご購入案内
	Public Const z1UrlSpc As String = "https://www.vendor-site.example/mib8/MibSpc.html"	'URL（弊社サイト）製品特長
	Public Const z1UrlUpd As String = "https://www.vendor-site.example/mib8/MibUpd.html"	'URL（弊社サイト）完全版
	Public Const z1UrlItrDcp As String = "https://www.vendor-site.example/mib8/MibItr.html#dcp"	'URL（弊社サイト）インターネット対応アドオン機能／書類クラウド提示機能
	''' <summary>
	''' Location and file name for the update check that Main runs through b_Upx2 on runs other than
	''' the first.
	''' </summary>
	Public Const z1UpxUrl As String = "https://www.vendor-site.example/upx/mib8/"			'UPｘサーバー
	Public Const z1UpxFil As String = "mib8.upx"								'UPｘファイル
	''' <summary>
	''' Used by n_ZipAdrUpd in Main to refresh the postal-code dictionary when bZipAdr is on, the
	''' run is not the first and the app is online.
	''' </summary>
	Public Const z1UpyUrl As String = "https://www.vendor-site.example/upy/"	'アプリ専用共通圧縮フォルダー（ファイル）サーバー
	Public Const z1UpyFil As String = "zip.upy"					'アプリ専用共通圧縮フォルダー（ファイル）名称（郵便番号辞書アップロード）
	Public Const z1UrlMib8Rot As String = "https://www.vendor-cloud.example/mib8/"	'見積書／請求書作成ソフト『見積番８』弊社ルート
	Public Const z1UrlMib8EvrAco As String = "https://www.vendor-cloud.example/mib8/evr/aco/"	'見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新
	Public Const z1UrlMib8SkyAco As String = "https://www.vendor-cloud.example/mib8/sky/aco/"	'見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新
	''' <summary>
	''' The endpoints in this block go to aSky_SetBas during startup, together with the login pair
	''' below them.
	''' </summary>
	Public Const z1FtpMib801 As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/"	'見積書／請求書作成ソフト『見積番８』弊社ルート（FTPサーバー）
	Public Const z1FtpMib8EvrAco As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/evr/aco/"	'見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新（FTPサーバー）
	Public Const z1FtpMib8EvrLog As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/evr/log/"	'見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新（FTPサーバー）
	Public Const z1FtpMib8SkyAco As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/sky/aco/"	'見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新（FTPサーバー）
	Public Const z1FtpMib8SkyLog As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/sky/log/"	 '見積書／請求書作成ソフト『見積番８』弊社／ログファイル更新（FTPサーバー）
	Public Const z1FtpMib8Lgi As String = "<FTP_LOGIN>"	'見積書／請求書作成ソフト『見積番８』FTPログインＩＤ
	Public Const z1FtpMib8Pwd As String = "<FTP_PASSWORD>"	'見積書／請求書作成ソフト『見積番８』FTPログインパスワード
	''' <summary>
	''' These three paths, with their paired login values, configure server index 1 through
	''' aSky_SetEch in Main.
	''' </summary>
	Public Const z1FtpMib8EvrDat01 As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/evr/dat/"	'見積番８／DevDat(弊社テストユーザー用ファイル格納FTPサーバー)
	Public Const z1FtpMib8EvrBak01 As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/evr/bak/"	'見積番８／DevBak(弊社テストユーザー用ファイル格納FTPサーバー)
	Public Const z1FtpMib8SkyDat01 As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/sky/dat/"	'見積番８／DevDat(弊社テストユーザー用ファイル格納FTPサーバー)
	Public Const z1FtpMib8Lgi01 As String = "<FTP_LOGIN>"			'見積番８／DevLgi(弊社テストユーザー用ファイル格納FTPログインID)
	Public Const z1FtpMib8Pwd01 As String = "<FTP_PASSWORD>"			'見積番８／DevPwd(弊社テストユーザー用ファイル格納FTPログインパスワード)
	Public Const z1FtpDcp As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/pdf/"	'書類クラウド提示機能の収容 FTP サーバー（ルート）
	Public Const z1FtpDcpHyd As String = "ftp://ftp.vendor-cloud.example/public_html/mib8/pdf/hyd/"	'書類クラウド提示機能「毎月１０日」共通関連ファイルの収容 FTP サーバー
	Public Const z1UrlDcp As String = "https://www.vendor-cloud.example/mib8/pdf/"	'書類クラウド提示専用 HTTPS アクセスサイト（ルート）
	''' <summary>
	''' Sender identity and SMTP settings from here down are handed to aSky_SetApp in Main.
	''' </summary>
	Public Const z1AdrFrom As String = "send@vendor-cloud.example"	'差出人／ご利用登録実行（メール送信アドレス）
	Public Const z1NmeFrom As String = "LorsaVik Laboratory"	'差出人／ご利用登録実行（メール名称）
	Public Const z1SvrSmtp As String = "smtp.vendor-cloud.example"			'差出人／ご利用登録実行（SMTPサーバー）
	Public Const z1SvrPrt As String = "587"							'差出人／ご利用登録実行（サーバー用ポート番号）
	Public Const z1CreUsr As String = "send@vendor-cloud.example"	'差出人／ご利用登録実行（利用者ログインメールアドレス）
	Public Const z1CrePwd1 As String = "<SMTP_PASSWORD_PART1>"							'差出人／ご利用登録実行（利用者ログインパスワード前半）
	Public Const z1CrePwd2 As String = "<SMTP_PASSWORD_PART2>"							'差出人／ご利用登録実行（利用者ログインパスワード後半）
	Public Const z1CrePwd As String = "<SMTP_PASSWORD>"						'差出人／ご利用登録実行（利用者ログインパスワード）
	Public Const z1TblAax As String = "TblAax"
	Public Const z1TblHed As String = "TblHed"
	Public Const z1TblIni As String = "TblIni"
	Public Const z1TblMas As String = "TblMas"
	Public Const z1TblPrs As String = "TblPrs"

	'
	'*** アプリケーション基本情報 ***
	'
	Public q1Flw As String = ""		'終端処理用

	'
	'*** アプリケーション色設定 ***
	'
	Public o1ClrBak As Color = Color.FromArgb(100, 190, 255)	'共通背景色（淡い青色）
	Public o1ClrEdt1 As Color = Color.Snow				'内容編集エリア色（暖かい雪色）
	Public o1ClrEdt2 As Color = Color.FloralWhite			'内容編集エリア色（暖かい白色）

	'
	'*** アプリケーション内容変更フラグ ***
	'
	Public b1Chg As Boolean = False				'内容変更フラグ

	'
	'*** 共用情報 ***
	'
	Public n1WinBldH As Integer = 0		'対応ＯＳバージョン（最新）
	Public n1WinBldL As Integer = 0		'対応ＯＳバージョン（最古）
	Public n1KtaKin As Integer = 0		'金額項目最大桁数
	Public n1KtaSuu As Integer = 0		'数量項目最大桁数
	''' <summary>
	''' aZza_Set fills this from the string "99999999999999.9999", which Option Strict Off converts
	''' implicitly; the literal has 14 integer digits, matching n1KtaKin = 14, plus four decimals.
	''' </summary>
	Public j1KtaKin As Decimal = 0		'金額項目最大値
	''' <summary>
	''' Filled the same way from a literal with 10 integer digits, matching n1KtaSuu = 10, plus four
	''' decimals.
	''' </summary>
	Public j1KtaSuu As Decimal = 0		'数量項目最大値
	''' <summary>
	''' Set from the strings "11.0" and "10.0" and passed with the two build numbers to bSrt_WinVer;
	''' a failing result makes Main skip the main form.
	''' </summary>
	Public j1WinVerH As Decimal = 0		'対応ＯＳバージョン（最新）
	Public j1WinVerL As Decimal = 0		'対応ＯＳバージョン（最古）
	Public q1AaaKnd As String = ""		'Aaaフォームを表示編集するフォーム（種）
	Public q1FilEle As String = ""		'Ele書類選択ファイルパス名
	Public q1IdzNewCpy As String = ""		'ＩＤＺファイル処理（新規作成実行）の会社区分
	Public q1WinOsx As String = ""		'対応ＯＳバージョン名称

	'
	'*** アプリケーション配列 ***
	'
	Public q1AamPrpA() As String	'行属性aryプロパティー
	Public o1AamBakA() As Color	'行属性背景色
	Public q1CopStyA() As String	'自社情報スタイル
	Public q1CtgA() As String		'カテゴリー
	''' <summary>
	''' Sized 0 to 7 in aZza_Ini; aZza_Set fills indices 1 to 6.
	''' </summary>
	Public q1MrkA() As String		'区分印（選択肢）
	Public q1PrfNmeA() As String	'定型設定名称

	'
	'*** その他 ***
	'
	Public q1TaxNumA() As String	'消費税（選択）
	''' <summary>
	''' Declared here for shared use; this module never assigns either of them.
	''' </summary>
	Public o1DcpXpd As C1.C1Preview.C1PrintDocument
	Public o1DcpXpv As C1.Win.C1Preview.C1PrintPreviewControl


	'@------------------------------------------------------------------------------
	'　共通処理（Public）
	'-------------------------------------------------------------------------------

	'
	'*** アプリケーション起動処理 ***
	'
	<STAThread()>
	Public Sub Main()

		' aZza_Pre sets it True only when the registry has no first-launch value; True makes Main
		' skip both the update check and the postal-dictionary refresh on that run.
		Dim bFstCal As Boolean = False                'ユーザーファーストコール判定

		'
		'*** プログラム ***
		'
		System.Windows.Forms.Application.EnableVisualStyles()                    '全体フォントをシステム標準設定にする
		' Clears a fixed temporary folder before the single-instance check, so it runs even when a
		' second copy is about to stop.
		AppCommon.a_DelTmp("C:\ProgramWaTmp\")                   'Sky処理の一時ファイルを削除する
		' In development builds the single-instance lock is neither taken here nor released at
		' ExitRoutine, keeping the "stt" and "end" calls paired.
		If AppCommon.b_Dev = True OrElse AppCommon.b_AppOne("stt", z1AppId, z1AppNme, True) = True Then               '多重起動チェック
			' A failed location check skips all setup and falls through to the cleanup at
			' ExitRoutine.
			If AppCommon.b_HddSsd(z1AppNme) = True Then        'ソフト実行場所チェック
				' Makes later relative file paths resolve against the application folder.
				System.Environment.CurrentDirectory = AppCommon.q_AppPth(True)		'アプリケーションパス設定
				' bFstCal comes back ByRef; aZza_Pre also records the application path in the same
				' registry value it tested.
				Call aZza_Pre(bFstCal)                  'システムデータベース有無・アプリケーション場所を取得する
				' aZza_Ini must come before aZza_RegGet, because the registry read overwrites a
				' field only when a value is stored, so every field without one keeps the default
				' set here; it also sets o0App.qFolTmp, which the temp-folder step below needs.
				Call aZza_Ini()                         '初期設定
				' The folder-check results go into the throwaway b0Dmy, so a failure here does not
				' stop startup.
				AppCommon.b0Dmy = AppCommon.b_FolMak(AppCommon.q_AppPth(True) & z1FolDatE, 0, "")    'データフォルダあるか確認し、なければ作成する（date）
				AppCommon.b0Dmy = AppCommon.b_FolMak(AppCommon.q_AppPth(True) & z1FolDatF, 0, "")    'データフォルダあるか確認し、なければ作成する（datf）
				AppCommon.b0Dmy = AppCommon.b_FolMak(AppCommon.q_AppPth(True) & z1FolDatS, 0, "")    'データフォルダあるか確認し、なければ作成する（dats）
				AppCommon.b0Dmy = AppCommon.b_FolMak(AppCommon.q_AppPth(True) & z1FolTpl, 0, "")     'テンプレートフォルダあるか確認し、なければ作成する
				' Prepares the temp folder named by qFolTmp; b_FolDel at ExitRoutine removes it
				' again on every path that passes through there.
				Call AppCommon.a_FolDelMak(AppCommon.o0App.qFolTmp)        '一時退避フォルダ工程（作成・削除）
				' Registry values land in o0App; aZza_Set must follow because it reads qEdi,
				' nPrdSbs and nIstS from there and clamps nGrpNow.
				Call aZza_RegGet()                      'レジストリから情報を取得する
				Call aZza_Set()                         '共通変数への設定
				' Initial data is copied into the date folder only for period 1 with product kind
				' 1 outside development.
				If AppCommon.o0App.nPrdSbs = 1 And AppCommon.o0App.nPrdKnd = 1 AndAlso AppCommon.b_Dev = False Then      '初期データのコピー
					AppCommon.b0Dmy = AppUtility.bZzc_DatFill(AppCommon.q_AppPth(True) & z1FolDatE)		'初期データのコピー
				End If
				' Each load replaces the matching defaults aZza_Ini placed in o1Lcl, o1Ini, o1Hed
				' and o1Prs; the return values are ignored.
				AppCommon.b0Dmy = LocalSettings.bZzf_Lod("lcl")                    'ローカルデータを読込する
				AppCommon.b0Dmy = LocalSettings.bZzf_Lod("ini")                    '初期値データを読込する
				AppCommon.b0Dmy = LocalSettings.bZzf_Lod("hed")                    'ヘッダーデータを読込する
				AppCommon.b0Dmy = LocalSettings.bZzf_Lod("prs")                    '印刷設定データを読込する
				' Cloud endpoints and the template folder are registered here, before the cloud
				' routines further down use them.
				Call CloudService.aSky_SetBas(z1FtpMib801, z1FtpMib8EvrAco, z1FtpMib8EvrLog, z1FtpMib8SkyAco, z1FtpMib8SkyLog, z1FtpMib8Lgi, z1FtpMib8Pwd,
											z1UrlMib8Rot, z1UrlMib8EvrAco, z1UrlMib8SkyAco, z1FilHed, AppCommon.q_AppPth(True) & z1FolTpl)   'クラウド基本情報
				' The usage count passed here already includes this run, because aZza_RegGet adds
				' one when it reads it.
				Call CloudService.aSky_SetApp(False, z1FilHed, z1StdGrpS, 1, z1AppNme, z1AppVer, z1PwdMdb, System.Environment.MachineName, AppCommon.q_MacAdr(), AppCommon.o0App.mCntS, z1AdrFrom, z1NmeFrom, z1SvrSmtp, z1SvrPrt, z1CreUsr, z1CrePwd)     'クラウドアプリケーション情報
				' Sized from o0App.nSvrS, giving slots 0 to nSvrS + 1; the next call configures
				' server index 1.
				ReDim CloudService.o0SksA(AppCommon.o0App.nSvrS + 1)               'サイト整合性情報のサーバー数分の寸法を確定
				Call CloudService.aSky_SetEch(1, z1FtpMib8EvrDat01, z1FtpMib8EvrBak01, z1FtpMib8SkyDat01, z1FtpMib8Lgi01, z1FtpMib8Pwd01)           'サーバー別クラウド環境情報（Dev）
				' Main continues only after this call returns and then tests q1Flw, so the list
				' form can end the run by leaving "end" there.
				Call FormLauncher.OpenForm("fst0")               '一覧選択処理

				If q1Flw <> "end" Then
					If bFstCal = False Then
						AppCommon.q0Msg = vbCrLf & vbCrLf & "なお、（「一覧選択」画面等のリボンの）ヘルプタブに 修正版／最新版情報 がありますので、更新内容を確認することができます。"
						' A True result from the update check jumps to ExitRoutine, so the main
						' form, the cloud end routine and the registry and local-data saves are
						' all skipped on that run.
						If AppCommon.b_Upx2(z1UpxUrl, z1UpxFil, AppCommon.q_StrLft(z1AppVer, 8, 0), AppCommon.q0Msg, AppCommon.o0Upx2, True) = True Then GoTo ExitRoutine			'Upxファイル比較
					End If
					' Group data is loaded only for period 1 while online; the matching save at
					' shutdown runs under the same condition.
					If AppCommon.o0App.nPrdSbs = 1 AndAlso AppCommon.o0App.bOfflin = False Then                                          'サービス「仕分け」
							AppCommon.q0Dmy = AppUtility.qZzc_GrpSveLod("lod", 0, 0, 0, "")         'グループデータの読込
					End If
					' Both license routines run after aZza_Set because aZza_Set resets every
					' feature flag and limit; aZza_LicCst raises some limits and aZza_LicPay
					' switches on flags that aZza_Set had cleared.
					If AppCommon.o0App.qCst <> "" Then                                                                           '有料サービス／無制限利用
						Call aZza_LicCst()                                                                                   '制限自社情報数等
					End If
					If AppCommon.o0App.qPay <> "" Then                                                                           '有料オプション
						Call aZza_LicPay()                                                                                   '有料オプション情報
					End If
					Call AppUtility.aZzc_PrfNme()                        'マスター定型名称書き換え用配列設定
					' The initial-values form opens only when q1Flw holds "fst" at this point, and
					' an "end" left by that form stops the run.
					If q1Flw = "fst" Then                               '起動段階処理（ファーストコール）
						Call FormLauncher.OpenForm("fst1")                     '初期値決定
						If q1Flw = "end" Then GoTo ExitRoutine
					End If
					' Only online runs do the cloud start step; kind 2 takes the Sky routine and
					' every other kind, 0 included, takes the Evr routine, while the shutdown
					' Select further down calls a routine only for kinds 1 and 2.
					If AppCommon.o0App.bOfflin = False Then                                                 '@@@セキュリティー（Offline = False）
						Select Case AppCommon.o0App.nPrdKnd
							Case 2                                                                        '*** クラウドサービス（初期時実行）
								Call aZza_SkyFst()                                                        'クラウド（スカイサーバー）初期時処理
							Case Else                                                                     '*** クラウドサービス（初期時実行）
								Call aZza_EvrFst()                                                        'クラウド（イーブイサーバー）初期時処理
						End Select
						' Either start routine sets "end" when the user declines to retry a cloud
						' error; this test stops the run before the main form opens.
						If q1Flw = "end" Then GoTo ExitRoutine
					End If
					If bFstCal = False And AppCommon.o0App.bOfflin = False Then
						If AppUtility.o1Fnc.bZipAdr = True Then                                                               '@@@郵便番号辞書（実行環境設定を「使用する」の場合）
							' Only a result of 21 from the dictionary refresh leads to the notice,
							' and only while the finish-confirmation setting bDiaFin is on.
							If AppCommon.n_ZipAdrUpd(z1UpyUrl, z1UpyFil, AppCommon.q_AppPth(True), 0, "") = 21 Then         '郵便番号辞書アップロードファイルの更新
								If LocalSettings.o1Ini.bDiaFin = True Then                                                                  '各「終了確認」機能設定
									AppCommon.q0Msg = "郵便番号辞書ファイルを更新しました。"
									AppCommon.q0Ttl = "■ 郵便番号辞書ファイル更新 ■"
									AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(1, AppCommon.q0Msg, AppCommon.q0Ttl, 10, True)
								End If
							End If
						End If
					End If
					' A failed OS check skips the main form and every shutdown save, leaving only
					' the ExitRoutine cleanup.
					If OsVersionCheck.bSrt_WinVer(j1WinVerL, j1WinVerH, n1WinBldL, n1WinBldH, z1AppNme, q1WinOsx, True, z1UrlQst) = True Then     'OSバージョン・ビルド番号を確認する
						' After the main form returns, "abt" or "end" in q1Flw skips the group
						' save, the cloud end routines, the access upload and the registry and
						' local saves.
						Call FormLauncher.OpenForm("aaa1")                    '顧客マスター編集処理
						'
						If q1Flw = "abt" Or q1Flw = "end" Then
						Else
							'
							'＊＊＊ クラウド（スカイサーバー）終了時処理
							'＊＊＊ クラウド（イーブイサーバー）終了時処理
							'
							If AppCommon.o0App.nPrdSbs = 1 AndAlso AppCommon.o0App.bOfflin = False Then
								' The customer-master row count is read here and passed with the
								' current group number to the save call.
								Dim nNowRowS As Integer = AppUtility.nZzc_XssRowS()	'顧客マスター(Ankシート）登録総数
								AppCommon.q0Dmy = AppUtility.qZzc_GrpSveLod("sve", AppCommon.o0App.nGrpNow, nNowRowS, 0, "")
							End If
							' The cloud end routine runs before aZza_RegSet, so a backup date that
							' aZza_EvrEnd stores in qCldBak reaches the registry in the same run.
							If AppCommon.o0App.bOfflin = False Then                                 '@@@セキュリティー（Offline = False）
								Select Case AppCommon.o0App.nPrdKnd
									Case 1                       '*** クラウドサービス(Evr／Kindle）２
										Call aZza_EvrEnd()          'クラウド（イーブイサーバー）終了時処理
									Case 2                       '*** クラウドサービス(Sky／Spaino）２
										Call aZza_SkyEnd()          'クラウド（スカイサーバー）終了時処理
								End Select
								' The access-record upload runs for every online run that reaches
								' this point, whatever the product kind.
								AppCommon.b0Dmy = CloudService.bSky_AcsUpl2(z1AppId, 0, "")   'アクセス記録をクラウドサーバーにファイルアップロードする
							End If
							'
							'
							Call aZza_RegSet()                       'レジストリに情報を設定する
							AppCommon.b0Dmy = LocalSettings.bZzf_Sve("lcl", False)    'ローカルデータを更新する
						End If
					End If
				End If
			End If
		End If
' Every path ends here, including each GoTo from the update and cloud checks and a failed
' single-instance or location check.
ExitRoutine:
		' Runs only when bCstExcEvr is True; it calls n_Exc in mode 3 on the file that
		' qZzc_FilNme("etc", -11) names inside the data folder, for the current group.
		If AppUtility.o1Fnc.bCstExcEvr = True Then
			Dim oExc As AppCommon.ExcStr = Nothing
			AppCommon.n0Dmy = AppCommon.n_Exc(3, AppUtility.qZzc_FolDat & AppUtility.qZzc_FilNme("etc", -11), AppCommon.o0App.nGrpNow, oExc, 0, "")
		End If
		' Releases the single-instance lock taken at startup; development builds never took it.
		If AppCommon.b_Dev = False Then
			AppCommon.b0Dmy = AppCommon.b_AppOne("end", z1AppId, z1AppNme, True)
		End If
		AppCommon.b0Dmy = AppCommon.b_FolDel(AppCommon.o0App.qFolTmp, 0, "")      '一時退避フォルダ工程（作成・削除）
		' Application.Exit closes the open message loops, and the End statement after it stops the
		' process immediately, so nothing runs after Main's cleanup.
		System.Windows.Forms.Application.Exit()
		End

	End Sub

	'
	'*** レジストリを削除する ***
	'
	Public Function bZza_RegLix(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

		' Removes the registry key that aZza_RegSet fills; the literal combines the z1AppId value
		' with the "app" section name used there.
		Return AppCommon.b_RegDel("mib8\app", nRetErr, qRetErr)

	End Function

	'
	'*** レジストリに情報を設定する ***
	'
	Public Sub aZza_RegSet()

		' Every value goes through b_Reg mode 2 under section "app"; most are encoded with
		' q_PwdEnc(2, ...), but grp, ctg, mdi, lft, top, wid and hei are stored as plain text, and
		' aZza_RegGet reads each key back with the matching decode or none, so a key's encoding
		' must change on both sides together.
		With AppCommon.o0App                        '型ベースデータ

			'* 基本動作情報 *
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "sbs", AppCommon.q_PwdEnc(2, CStr(.nPrdSbs), False), 0, "")                                      '作業種別
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "knd", AppCommon.q_PwdEnc(2, CStr(.nPrdKnd), False), 0, "")                                      '作業種別
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "nbx", AppCommon.q_PwdEnc(2, .qNbx, False), 0, "")                                               '作業番号
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "lmt", AppCommon.q_PwdEnc(2, CStr(.nLmt), False), 0, "")                                          '呼出制限件数
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "edi", AppCommon.q_PwdEnc(2, .qEdi, False), 0, "")                                               '編集権限
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "ist", AppCommon.q_PwdEnc(2, CStr(.nIstS), False), 0, "")                                        '自社設定件数
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "nme", AppCommon.q_PwdEnc(2, .qUsrNme, False), 0, "")                                            'ユーザー名称
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "mal", AppCommon.q_PwdEnc(2, .qUsrMal, False), 0, "")                                            'ユーザーメールアドレス
			' The password is encoded twice, mode 1 inside mode 2; aZza_RegGet undoes it in
			' reverse order, decoding mode 2 first and mode 1 second.
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "pwd", AppCommon.q_PwdEnc(2, AppCommon.q_PwdEnc(1, .qPwd, False), False), 0, "")                     'パスワード（v4.12）
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "svr", AppCommon.q_PwdEnc(2, CStr(.nSvrNbr), False), 0, "")                                      'サーバー番号
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "cst", AppCommon.q_PwdEnc(2, .qCst, False), 0, "")                                               '有料サービス／無制限
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "pay", AppCommon.q_PwdEnc(2, .qPay, False), 0, "")                                               '有料オプション
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "app", AppCommon.q_PwdEnc(2, .qAppNme, False), 0, "")                                            'アプリケーション名称
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "inf", AppCommon.q_PwdEnc(2, .qLicInf, False), 0, "")                                            '制限解除メッセージ情報
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "reg", AppCommon.q_PwdEnc(2, .qUsrReg, False), 0, "")                                            'ご利用者
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "mes", AppCommon.q_PwdEnc(2, .qMesDtx, False), 0, "")                                            '配信メッセージ
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "bak", AppCommon.q_PwdEnc(2, .qCldBak, False), 0, "")                                            'クラウドバックアップ通知集計日付・スパン
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "bax", AppCommon.q_PwdEnc(2, .qCldBax, False), 0, "")                                            'クラウドバックアップ通知スパン
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "baq", AppCommon.q_PwdEnc(2, .qCldBaq, False), 0, "")                                            'クラウドバックアップ通知確認
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "pwm", AppCommon.q_PwdEnc(2, .qPwdMry, False), 0, "")                                            'パスワードメモ
			'
			'* 利用可能情報 *
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "grp", CStr(.nGrpNow), 0, "")                                                                'グループ選択
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "ctg", CStr(.nCtg), 0, "")                                                                   'カテゴリー
			' The data-folder path is stored only for non-local starts outside development; in
			' development aZza_RegGet replaces it with the app's own folder anyway.
			If .bLclStt = False AndAlso AppCommon.b_Dev = False Then		'ローカル環境でない場合は排除する
				AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "fol", AppCommon.q_PwdEnc(2, .qFolDatE, False), 0, "")                                       '格納フォルダ
			End If
			' mCntS already includes this run because aZza_RegGet increments it at startup, so the
			' stored count grows by one for each run that reaches this save.
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "cnt", AppCommon.q_PwdEnc(2, CStr(.mCntS), False), 0, "")                                        '利用回数
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "mdi", CStr(.nMdiWin), 0, "")                                                                'MDI表示/新規表示設定
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "lft", CStr(.nMdiLft), 0, "")                                                                'MDI左位置
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "top", CStr(.nMdiTop), 0, "")                                                                'MDI上位置
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "wid", CStr(.nMdiWid), 0, "")                                                                'MDI幅位置
			AppCommon.b0Dmy = AppCommon.b_Reg(2, z1AppId, "app", "hei", CStr(.nMdiHei), 0, "")                                                                'MDI高位置

		End With

	End Sub

	'
	'*** 共通変数への設定 ***
	'
	Public Sub aZza_Set()

		' Flags are built in three passes: all cleared here, then switched on by edition, then the
		' trial period switches some back off, so the period wins; e.g. a "hyp" trial keeps bCost
		' True but ends with bCldBak and bPdf False.
		With AppUtility.o1Fnc                                     '共通関数
			.bAamAdd = False                                  '処理インスト判定（集約範囲）
			.bAarPge = False                                  '処理インスト判定（集約範囲）
			.bCldBak = False                                  '処理インスト判定（集約範囲）
			.bCost = False                                    '処理インスト判定（集約範囲）
			.bEle = False
			.bFra = False                                     '処理インスト判定（集約範囲）
			.bMal = False                                     '処理インスト判定（集約範囲）
			.bMlx = False                                     '処理インスト判定（集約範囲）
			.bNbx = False                                     '処理インスト判定（集約範囲）
			.bPdf = False                                     '処理インスト判定（集約範囲）
			.bPrnKub = False                                  '処理インスト判定（集約範囲）
			.bPrsUtl = False                                  '処理インスト判定（集約範囲）
			.bRowKil = False                                  '処理インスト判定（集約範囲）
			.bRowZap = False                                  '処理インスト判定（集約範囲）
			.bSch = False                                     '処理インスト判定（集約範囲）
			.bSir = False                                     '処理インスト判定（集約範囲）
			.bSumS = False                                    '処理インスト判定（集約範囲）
			.bSuuS = False                                    '処理インスト判定（集約範囲）
			.bTax = False                                     '処理インスト判定（集約範囲）
			.bTnk = False                                     '処理インスト判定（集約範囲）
			.bTpl = False                                     '処理インスト判定（集約範囲）
			.bZipAdr = False                                  '処理インスト判定（集約範囲）
			' bDcp and bSx0 are switched on only by aZza_LicPay, which Main calls after this
			' routine for that reason.
			.bDcp = False                                     '処理インスト判定（集約範囲）
			.bSx0 = False                                     '処理インスト判定（集約範囲）
			' bCstExcEvr is cleared here and no branch below sets it.
			.bCstExcEvr = False
		End With

		' Limits start at their fullest values; the edition and period branches below lower some
		' of them.
		With AppUtility.o1Max
			.nAamAdd = 15                                              '最大明細行追加分
			.nAamMax = 30                                                     '最大明細行数
			.nAamMin = 10
			.nAamRowS = 500                                        '最大各項目登録数
			.nAarOneRowS = 4                                          '追加ファイル明細行（１行単位）１行に収める明細行数
			.nAasRowS = 1800
			' Company-style slots follow nIstS: 1 gives 3, 2 to 20 give 10, 21 to 50 give 20, and
			' anything else, including 0, negatives and values above 50, gives 30; the trial
			' period later forces 1.
			Select Case AppCommon.o0App.nIstS                                                                                                        '自社情報選択枠数 
				Case 1
					.nCopS = 3
				Case 2 To 20
					.nCopS = 10
				Case 21 To 50
					.nCopS = 20
				Case Else
					.nCopS = 30
			End Select
			.nCtgS = 40
			.nGrpS = z1StdGrpS
			.nJmpAas = 100                                 '最大明細ジャンプ数
			.nJmpPrv = 10
			.nLgoS = 6
			.nMasS = 50000
			.nPrfS = 8
		End With

		n1KtaKin = 14                                                         '項目桁数フォーマット（金額）
		n1KtaSuu = 10                                                         '項目桁数フォーマット（数量）
		j1KtaKin = "99999999999999.9999"
		j1KtaSuu = "9999999999.9999"
		j1WinVerL = "10.0"
		j1WinVerH = "11.0"
		' The build numbers bound the OS check together with j1WinVerL and j1WinVerH; bSrt_WinVer
		' receives all four.
		n1WinBldL = 10240                                             'vbNon「未満」時のビルド番号を設定
		n1WinBldH = 22622                                             'vbNon「以上」時のビルド番号を設定
		q1WinOsx = "日本語 Windows 11(大型アップデート考慮制限) / Windows 10"							'Os名称

		'
		'*** Editionに依存する処理 ***
		'
		Select Case AppCommon.o0App.qEdi
			' Only the exact string "hyp" from the registry turns on the full feature set; an
			' empty or unknown edition takes the Case Else branch.
			Case "hyp"		'ハイパー版の場合
				With AppUtility.o1Fnc                             '共通関数
					.bAamAdd = True                                   '処理インスト判定（集約範囲）
					.bAarPge = True                                   '処理インスト判定（集約範囲）
					.bCldBak = True                                   '処理インスト判定（集約範囲）
					.bCost = True                                     '処理インスト判定（集約範囲）
					.bEle = True
					.bFra = True                                      '処理インスト判定（集約範囲）
					.bMal = True                                      '処理インスト判定（集約範囲）
					.bMlx = True                                      '処理インスト判定（集約範囲）
					.bNbx = True                                      '処理インスト判定（集約範囲）
					.bPdf = True                                      '処理インスト判定（集約範囲）
					.bPrnKub = True                                   '処理インスト判定（集約範囲）
					.bPrsUtl = True                                   '処理インスト判定（集約範囲）
					.bRowKil = True                                   '処理インスト判定（集約範囲）
					.bRowZap = True                                   '処理インスト判定（集約範囲）
					.bSch = True                                      '処理インスト判定（集約範囲）
					.bSir = True                                      '処理インスト判定（集約範囲）
					.bSumS = True                                     '処理インスト判定（集約範囲）
					.bSuuS = True                                     '処理インスト判定（集約範囲）
					.bTax = True                                      '処理インスト判定（集約範囲）
					.bTnk = True                                      '処理インスト判定（集約範囲）
					.bTpl = True                                      '処理インスト判定（集約範囲）
					.bZipAdr = True                                   '処理インスト判定（集約範囲）
				End With                                           '共通関数
			' Other editions get five flags and reduced limits, with nAasRowS set to z1FrmMinHei,
			' 800.
			Case Else
				With AppUtility.o1Fnc                             '共通関数
					.bAarPge = True                                   '処理インスト判定（集約範囲）
					.bCldBak = True                                   '処理インスト判定（集約範囲）
					.bFra = True                                      '処理インスト判定（集約範囲）
					.bPrsUtl = True                                   '処理インスト判定（集約範囲）
					.bSir = True                                      '処理インスト判定（集約範囲）
				End With                                           '処理インスト判定（集約範囲）
				With AppUtility.o1Max                               '最大数制限
					.nAamRowS = 300                                   '最大各項目登録数
					.nAasRowS = z1FrmMinHei                   '最大各項目登録数
					.nCtgS = 10                                       '最大カテゴリー登録数
					.nGrpS = 20                                       '最大グループ設定数
					.nLgoS = 2
				End With                                           '最大数制限
		End Select

		'
		'*** Periodに依存する処理 ***
		'
		Select Case AppCommon.o0App.nPrdSbs
			' Period 0 is what aZza_RegGet leaves whenever the stored period is not "1", so a
			' missing or unreadable value lands here with the tightest limits.
			Case 0    '体験版の場合
				With AppUtility.o1Fnc                             '共通関数
					.bCldBak = False                                  '処理インスト判定（集約範囲）
					.bEle = False
					.bMlx = False                                     '処理インスト判定（集約範囲）
					.bPdf = False                                     '処理インスト判定（集約範囲）
					.bPrnKub = False                                  '処理インスト判定（集約範囲）
					.bPrsUtl = False                                  '処理インスト判定（集約範囲）
					.bTpl = False                                     '処理インスト判定（集約範囲）
				End With                                           '共通関数
				With AppUtility.o1Max                               '最大数制限
					.nAamRowS = 50                                    '最大各項目登録数
					.nAasRowS = 10                                    '最大各項目登録数
					.nCopS = 1                                        '最大自社情報数
					.nCtgS = 5                                        '最大カテゴリー登録数
					.nGrpS = 1                                        '最大グループ設定数
					.nJmpAas = 5                                     '最大明細ジャンプ数
					.nJmpPrv = 2                                     '最大プレビュージャンプ数
					.nLgoS = 2                                        '最大ロゴ登録数
					.nMasS = 10                                       '最大マスター登録数
					.nPrfS = 1                                        '最大定型設定数
				End With                                           '最大数制限
		End Select

		With AppCommon.o0App
			' Runs after nGrpS is final, so a stored group above the edition's limit falls back to
			' 1; e.g. group 25 under a non-"hyp" edition (limit 20) becomes 1, and in the trial
			' period every group becomes 1.
			If .nGrpNow < 1 OrElse .nGrpNow > AppUtility.o1Max.nGrpS Then               '作業グループがゼロの場合（バグ対応）
				.nGrpNow = 1
			End If
		End With

		' Indices are the row-property codes whose marks q1AamPrpA holds below; index 7 is not
		' set.
		o1AamBakA(1) = Color.LightSteelBlue       ' ＋（増量）
		o1AamBakA(2) = Color.MistyRose       ' －（減量）
		o1AamBakA(3) = Color.FromArgb(208, 208, 176)           ' Ｓ（面積）暖かい黄色
		o1AamBakA(4) = Color.FromArgb(224, 224, 176)           ' Ｍ（容積）暖かい黄色
		o1AamBakA(5) = Color.FromArgb(240, 240, 176)           ' Ｌ（重量）暖かい黄色
		o1AamBakA(6) = Color.DarkSeaGreen       ' ／（比率）
		o1AamBakA(8) = Color.CadetBlue       ' ＆（計算書）
		o1AamBakA(9) = Color.Thistle       ' 0 （一件見出し項目）

		' Uses the same indices as o1AamBakA above, so a row property's mark and its background
		' color share one index.
		q1AamPrpA(1) = "+"             ' ＋（増量）
		q1AamPrpA(2) = "-"             ' －（減量）
		q1AamPrpA(3) = "S"             ' Ｓ（面積）
		q1AamPrpA(4) = "M"             ' Ｍ（容積）
		q1AamPrpA(5) = "L"             ' Ｌ（重量）
		q1AamPrpA(6) = "/"             ' ／（比率）
		q1AamPrpA(8) = "&"             ' ＆（計算書）
		q1AamPrpA(9) = "0"             ' 0 （一件見出し項目）
		'
		q1MrkA(1) = "－"                '区分印（選択肢）
		q1MrkA(2) = "○"               '区分印（選択肢）
		q1MrkA(3) = "△"               '区分印（選択肢）
		q1MrkA(4) = "×"               '区分印（選択肢）
		q1MrkA(5) = "※"               '区分印（選択肢）
		q1MrkA(6) = "∞"               '区分印（選択肢）

	End Sub

	''' <summary>
	''' Kind-1 shutdown step, run only when cloud backup is enabled: it reports the session end
	''' through bSky_UseSttEnd mode 2, retrying while the user accepts, and then may run the backup
	''' file step.
	''' </summary>
	Public Sub aZza_EvrEnd()

		Dim nErr As Integer = 0
		Dim qErr As String = ""

		If AppUtility.o1Fnc.bCldBak = True Then
			With AppCommon.o0App
				'* クラウドバックアップ情報（Mdb1Aのバックアップ）
aEvrEnd_Loop:
				' The label and GoTo form a retry loop that repeats until the call succeeds or the
				' user declines; declining sets q1Flw to "end" and returns without the backup.
				If CloudService.bSky_UseSttEnd(2, .qNbx, 0, 0, .qClpSkv, nErr, qErr) = False Then           '新規作成番号ファイルをクラウドサーバーから呼び出す（クラウドエラー処理）
					If MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) = True Then
						GoTo aEvrEnd_Loop
					Else
						q1Flw = "end"                                                       '終端処理にエラー発生をセット
						Exit Sub
					End If
				End If
				' The backup runs only online and when bZzc_CldBak is True; the date is stored in
				' qCldBak only if aSky_Skb leaves b0CldBak True, and Main's later aZza_RegSet
				' persists it.
				If .bOfflin = False AndAlso AppUtility.bZzc_CldBak = True Then               '@@@セキュリティー（Offline = False）
					Call CloudService.aSky_Skb()													'スカイバックアップ・ファイル処理
					If AppCommon.b0CldBak = True Then
						AppCommon.o0App.qCldBak = AppCommon.q_Dte(-1, False, 11)                         '年月日（システム時刻）を取得する
					End If
				End If
			End With
		End If

	End Sub

	''' <summary>
	''' Startup counterpart of aZza_EvrEnd, used for every product kind except 2: bSky_UseSttEnd
	''' mode 1 with the current group, behind the same retry loop.
	''' </summary>
	Private Sub aZza_EvrFst()

		Dim nErr As Integer = 0
		Dim qErr As String = ""

		If AppUtility.o1Fnc.bCldBak = True Then
			With AppCommon.o0App
				'* クラウドバックアップ情報（Mdb1Aのバックアップ）
aEvrFst_Loop:
				If CloudService.bSky_UseSttEnd(1, .qNbx, AppCommon.o0App.nGrpNow, 0, .qClpSkv, nErr, qErr) = False Then           '新規作成番号ファイルをクラウドサーバーから呼び出す（クラウドエラー処理）
					If MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qErr) = True Then
						GoTo aEvrFst_Loop
					Else
						' Declining here sets q1Flw to "end"; Main tests it right after this
						' routine returns and stops before the main form.
						q1Flw = "end"                                                       '終端処理にエラー発生をセット
					End If
				End If
			End With
		End If

	End Sub

	'
	'*** 内部配列を初期化する ***
	'
	Private Sub aZza_Ini()

		' aZza_Ini only sizes arrays and assigns defaults; aZza_RegGet and the bZzf_Lod loads in
		' Main overwrite many of these values afterwards.
		Dim nIdx As Integer           'ループカウンター
		Dim qRet As String = ""

		' Each array gets one slot above its ceiling so code can index from 1 through the ceiling
		' itself; index 0 is left empty here.
		ReDim o1AamBakA(10)	'行属性背景色
		ReDim q1AamPrpA(10)	'行属性aryプロパティー
		ReDim q1CopStyA(z1UltCop + 1)	'自社情報スタイル
		ReDim q1CtgA(z1UltCtg + 1)		'カテゴリー
		ReDim q1MrkA(7)		'区分印（選択肢）
		ReDim q1PrfNmeA(z1UltPrf + 1)	'定型設定名称
		ReDim q1TaxNumA(z1TaxNumS + 1)	'消費税（選択肢）
		' Six choices at indices 1 to 6, matching z1TaxNumS; o1Ini.qTaxNum defaults to entry 2.
		q1TaxNumA(1) = "－"
		q1TaxNumA(2) = "10%"
		q1TaxNumA(3) = "8%"
		q1TaxNumA(4) = "5%"
		q1TaxNumA(5) = "3%"
		q1TaxNumA(6) = "非課税"
		'
		'*** アプリケーショングループ情報 ***
		'
		ReDim AppCommon.o0GrpA(1000)                      'アプリケーショングループ情報
		For nIdx = 1 To 999
			With AppCommon.o0GrpA(nIdx)
				.nCla = 0                                                'アプリケーショングループ情報の状態（０＝クリア）
				.qCla = ""                                               'アプリケーショングループ情報の区分コード（ＣＶコード）
				.qGrp = "＜グループ" & CStr(nIdx) & "＞"                 'アプリケーショングループ名称
				.nFilS = 0                                               'アプリケーショングループが有するファイルの総数
				.qExt = ""                                               '拡張情報
			End With
		Next
		'
		'*** アプリケーション制御情報 ***
		'
		With AppCommon.o0App                                        'アプリケーション制御情報
			' aZza_RegGet resets nPrdSbs through qPay itself before reading them, but fields such
			' as qAppNme, qCldBax, nGrpNow and the MDI values are replaced only when a non-empty
			' registry value exists, so these defaults are what a first run uses.
			.nPrdSbs = 0
			.nPrdKnd = 0
			.bOfflin = False                                         '制限解除 Offline = False
			.bLclStt = False                                         '処理情報
			.qNbx = ""              '作業番号
			.nLmt = 0               '呼出制限件数
			.qEdi = ""              '編集権限
			.nIstS = 1                                            '自社設定件数
			.qUsrNme = ""           'ご利用者名称
			.qUsrMal = ""           'ご利用者メールアドレス
			.qPwd = ""              'パスワード
			.nSvrNbr = 0            'サーバー(1 2)
			.qCst = ""              '有料サービス
			.qPay = ""              '有料オプション
			.qClpSkv = ""           'クラウドサーバー情報
			.qFilPay = AppCommon.q_AppPth(True) & z1FilPay         '有料サービス
			.qAppNme = ""                  'アプリケーション名称
			.qLicInf = ""                  '制限解除メッセージ情報
			.qUsrReg = ""                  'ご利用者
			.qMesDtx = ""                  '弊社からのメッセージ（テキスト情報）
			.qCldBak = ""                  '前回クラウドバックアップ情報
			' Default span and notice texts, kept until aZza_RegGet finds stored replacements.
			.qCldBax = "クラウドバックアップ通知スパン：毎日"                     '前回クラウドバックアップ情報（クラウドバックアップ通知スパン）
			.qCldBaq = "この通知は、「初期値設定」ウインドウの クラウドバックアップ通知スパンで そのスパンを設定できますので、ご確認ください。"
			.qPwdMry = ""                  'パスワードメモ
			.nGrpNow = 1                   '作業グループ番号
			.nCtg = 1                      'カテゴリー
			' All five folders hang off the application path; only qFolDatE can later be replaced
			' from the registry.
			.qFolDatE = AppCommon.q_AppPth(True) & z1FolDatE           'データフォルダ
			.qFolDatF = AppCommon.q_AppPth(True) & z1FolDatF           'データフォルダ
			.qFolDatS = AppCommon.q_AppPth(True) & z1FolDatS           'データフォルダ
			.qFolTpl = AppCommon.q_AppPth(True) & z1FolTpl             'テンプレートフォルダ
			.qFolTmp = AppCommon.q_AppPth(True) & z1FolTmp             '一時格納フォルダ
			' 2 is also the value aZza_RegGet falls back to for any stored MDI mode other than 1
			' or 2.
			.nMdiWin = 2                                     'MDI表示/新規表示設定
			.nMdiLft = 0                                     'MDI左位置
			.nMdiTop = 0                                     'MDI上位置
			' 840 by 800 from the form-minimum constants; aZza_RegGet keeps them when a stored
			' size is missing or not positive.
			.nMdiWid = z1FrmMinWid                     'MDI幅位置
			.nMdiHei = z1FrmMinHei                     'MDI高位置
		End With

		'
		'*** 検索項目 ***
		'
		With AppUtility.o1Fnd                                              '検索項目（内部情報）
			.bEnt = False                         '検索項目（内部情報）
			.qFnd1 = ""                          '検索項目（内部情報）
			.qFnd2 = ""                          '検索項目（内部情報）
			.qFnd3 = ""                          '検索項目（内部情報）
			.qFnd4 = ""                          '検索項目（内部情報）
			.qFnd5 = ""                          '検索項目（内部情報）
			.qFnd6 = ""                          '検索項目（内部情報）
			.qFnd7 = ""                          '検索項目（内部情報）
			.qFnd8 = ""                          '検索項目（内部情報）
		End With

		'
		'*** ヘッダーレイアウト情報 ***
		'
		With LocalSettings.o1Hed
			.bAaoNbrIme = False
			.bAaoZipIme = False
			.bAaoTelIme = False
			.qAamPrp = "行属性"        'ヘッダークリップ情報
			.qAamHin1 = "品名1"        'ヘッダークリップ情報
			.bAamHin1Ime = True
			.bAamHin2Use = True
			.qAamHin2 = "品名2"        'ヘッダークリップ情報
			.bAamHin2Ime = True
			.qAamSuu1 = "数量"        'ヘッダークリップ情報
			.bAamTni1Use = True
			.qAamTni1 = "単位"
			.bAamTni1Ime = True
			.qAamTnk = "単価"        'ヘッダークリップ情報
			.qAamKin = "金額"        'ヘッダークリップ情報
			.bAamTekUse = True
			.qAamTek = "摘要"        'ヘッダークリップ情報
			.bAamTekIme = True
			.bAamSuu2Use = False
			.qAamSuu2 = "数量予備"        'ヘッダークリップ情報
			.bAamTni2Use = False
			.qAamTni2 = "単位予備"        'ヘッダークリップ情報
			.bAamTni2Ime = False
			.bAamOboeUse = True
			.qAamOboe = "行覚書"        'ヘッダークリップ情報
			.bAamOboeIme = True
			.bAamTaxUse = True
			.qAamTax = "税区分"        'ヘッダークリップ情報
			.bAamHyoUse = True
			.qAamHyo = "標準価格"        'ヘッダークリップ情報
			.bAamGenTUse = True
			.qAamGenT = "原価単価"        'ヘッダークリップ情報
			.bAamGenKUse = True
			.qAamGenK = "原価金額"        'ヘッダークリップ情報
			.bAamAraTUse = True
			.qAamAraT = "粗利単価"        'ヘッダークリップ情報
			.bAamAraKUse = True
			.qAamAraK = "粗利金額"        'ヘッダークリップ情報
			.bAamAraRUse = True
			.qAamAraR = "粗利率(%)"        'ヘッダークリップ情報
			' Ten lines of "label<Tab>True/False" joined by CrLf with no trailing line break; the
			' first line asks for one decimal place and the last for two, with its flag False.
			.qClpNumFmt = "小数桁1" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁0" & vbTab & "True" & vbCrLf &
											"小数桁2" & vbTab & "False"					 '番号フォーマット
		End With

		'
		'*** 初期値設定情報 ***
		'
		With LocalSettings.o1Ini
			.nCboSttAax = 1       '一覧表示
			.nJumpAas = 10       '明細行間ジャンプ数	
			.nJumpPrv = 5        'プレビュー行間ジャンプ数
			.bChkFndIme = True        '検索文字数
			.bChkFndFzy = True    '検索文字数
			.bChkEra = False      '検索文字数
			.nCboTaxKnd = 1       '消費税区分
			.nCboTaxFra = 1       '消費税端数
			' Equals q1TaxNumA(2).
			.qTaxNum = "10%"   '消費税額
			.nCboFraKnd = 1       '備考端数
			.nCboFraMny = 1       '備考端数（金額）
			.nSelPrf = 1          '標準定型
			.bChkSirCop = True    '自社・見積情報入力
			.nSelCop = 1          '標準自社情報選択
			.nAamRowS = 20       '標準明細行選択
			.nAamAddS = 0             '標準明細行追加分選択
			.bChkNebGen = False    '値引原価発生
			.bChkNebAra = True    '値引粗利率
			.bChkArkRte = True    '粗利率発生
			.qNbxIni = "No.000000" '初期値（見積書／請求書番号）
			.bChkZipPrf = True   '郵便番号更新の確認
			.bChkZipWid = False   '郵便番号更新の確認
			.bChkAamTab = False   'Tab⇒次の項目へ移動
			.bChkAamEnt = False   'Enter⇒次の項目へ移動
			.bDiaFin = True       '各「終了確認」機能設定
			.bCnfDel = True       '各「削除確認」機能設定
			.nCboCptFra = 1       '端数処理（計算書）

			.qClpCtg = ""                              'カテゴリークリップ情報
			' Fills q1CtgA(1 to 999) with numbered names and builds qClpCtg with every name
			' followed by CrLf, so the string ends with a line break.
			For nIdx = 1 To z1UltCtg
				q1CtgA(nIdx) = "＜カテゴリー" & CStr(nIdx) & "＞"
				.qClpCtg = .qClpCtg & q1CtgA(nIdx) & vbCrLf      'カテゴリークリップ情報
			Next
			'
			q1CopStyA(1) = "＜見本スタイル＞"      '自社情報スタイル
			.qClpCop = ""                         '自社情報スタイルクリップ情報
			.qClpCop = .qClpCop & q1CopStyA(1) & vbTab     '自社情報スタイルクリップ情報
			For nIdx = 2 To z1UltCop
				q1CopStyA(nIdx) = "＜自社情報スタイル" & CStr(nIdx) & "＞"      '自社情報スタイル
				.qClpCop = .qClpCop & q1CopStyA(nIdx) & vbTab     '自社情報スタイルクリップ情報
			Next nIdx
			'
			.qClpCop = .qClpCop & vbCrLf & "見本株式会社" & vbCrLf &      '自社情報スタイルクリップ情報
				"000-0000" & vbCrLf &                              '自社情報スタイルクリップ情報
				"見本県見本市見本町1-2-3" & vbCrLf &        '自社情報スタイルクリップ情報
				"見本ビル1F" & vbCrLf &                           '自社情報スタイルクリップ情報
				"TEL：00-0000-0001" & vbCrLf &                '自社情報スタイルクリップ情報
				"FAX：00-0000-0002" & vbCrLf &                '自社情報スタイルクリップ情報
				"https://www.mihon-sample.co.jp/" & vbCrLf &    '自社情報スタイルクリップ情報
				"tarou@mihon-sample.co.jp" & vbCrLf &              '自社情報スタイルクリップ情報
				"担当：見本太郎" & vbCrLf &                       '自社情報スタイルクリップ情報
				"携帯：000-0000-0000"                         '自社情報スタイルクリップ情報
			' Each document text starts with CrLf, followed by a title line and its body lines;
			' qClpAaoSta is left empty.
			.qClpAaoMit = vbCrLf & "御見積書" & vbCrLf &      '自社情報スタイルクリップ情報
				"下記の通り御見積もり申しあげます。" & vbCrLf &      '自社情報スタイルクリップ情報
				"受渡期日：" & vbCrLf &                               '自社情報スタイルクリップ情報
				"受渡場所：" & vbCrLf &                               '自社情報スタイルクリップ情報
				"取引方法：" & vbCrLf &                               '自社情報スタイルクリップ情報
				"有効期限："                                        '自社情報スタイルクリップ情報
			.qClpAaoUke = vbCrLf & "注文請書" & vbCrLf &   '自社情報スタイルクリップ情報
				"下記の通りご注文をお請けいたしました。"     '自社情報スタイルクリップ情報
			.qClpAaoNou = vbCrLf & "納品書" & vbCrLf &       '自社情報スタイルクリップ情報
				"下記の通り納品いたしました。"               '自社情報スタイルクリップ情報
			.qClpAaoSei = vbCrLf & "請求書" & vbCrLf &   '自社情報スタイルクリップ情報
				"下記の通りご請求申しあげます。" & vbCrLf & '自社情報スタイルクリップ情報
				"振込先口座："                     '自社情報スタイルクリップ情報
			.qClpAaoRyo = vbCrLf & "領収書" & vbCrLf &       '自社情報スタイルクリップ情報
				"下記の通り領収いたしました。"               '自社情報スタイルクリップ情報
			.qClpAaoTyu = vbCrLf & "注文書" & vbCrLf &   '自社情報スタイルクリップ情報
				"下記の通りご注文申しあげます。"             '自社情報スタイルクリップ情報
			.qClpAaoZyu = vbCrLf & "受領書" & vbCrLf &   '自社情報スタイルクリップ情報
				"下記の通り受領いたしました。"               '自社情報スタイルクリップ情報
			.qClpAaoKen = vbCrLf & "検収書" & vbCrLf &   '自社情報スタイルクリップ情報
				"下記の通り検収を完了いたしました。"         '自社情報スタイルクリップ情報
			.qClpAaoSta = ""           '自社情報スタイルクリップ情報
																								 '*** 基本項目 ***
			.qPrpNor = ""                                     '行属性クリップ情報
			' Bracketed labels for the row properties; qPrpNor, the normal row, has none.
			.qPrpNeb = "【 値引 】"                         '行属性クリップ情報
			.qPrpSumS = "【 小計 】"                       '行属性クリップ情報
			.qPrpSumM = "【 中計 】"                       '行属性クリップ情報
			.qPrpSumL = "【 大計 】"                       '行属性クリップ情報
			.qPrpMmo = "【 メモ 】"                         '行属性クリップ情報
			.qPrpZap = "【 雑費 】"                         '行属性クリップ情報
			.qPrpKil = "【 相殺 】"                         '行属性クリップ情報
																								 '*** 追加項目 ***
			.dRteZap = 10#                                 '雑費率（%）
																								 '*** メーラー ***
			.qMlxMal = ""          '初期値
			.qMlxNme = ""          '初期値
			.qMlxTtl = ""          '初期値
			.bChkMlxNme = True
			.qMlxSmtp = ""                  'SMTPサーバー設定
			.qMlxPort = ""                  '初期ポート番号設定
			.qMlxUsr = ""                  '初期ログイン名設定
			.qMlxPwd = ""                  '初期パスワード設定
			.bChkMlxBcc = False
			.qMlxBdy = ""          '初期値
		End With

		'
		'*** ローカルデータ ***
		'
		With LocalSettings.o1Lcl
			' Twelve logo paths, matching z1UltLgo, all start empty.
			.qFilHyousi = ""           'ローカルデータクリップ情報
			.qFilLgo01 = ""           'ローカルデータクリップ情報
			.qFilLgo02 = ""           'ローカルデータクリップ情報
			.qFilLgo03 = ""           'ローカルデータクリップ情報
			.qFilLgo04 = ""           'ローカルデータクリップ情報
			.qFilLgo05 = ""           'ローカルデータクリップ情報
			.qFilLgo06 = ""           'ローカルデータクリップ情報
			.qFilLgo07 = ""           'ローカルデータクリップ情報
			.qFilLgo08 = ""           'ローカルデータクリップ情報
			.qFilLgo09 = ""           'ローカルデータクリップ情報
			.qFilLgo10 = ""           'ローカルデータクリップ情報
			.qFilLgo11 = ""           'ローカルデータクリップ情報
			.qFilLgo12 = ""           'ローカルデータクリップ情報
			' Seventeen tab-separated widths with no trailing Tab; the leading 0 gives the first
			' column no width.
			.qClpAasCW = "0" & vbTab & "160" & vbTab &       'ローカルデータクリップ情報
				"70" & vbTab & "70" & vbTab &      'ローカルデータクリップ情報
				"40" & vbTab & "40" & vbTab &      'ローカルデータクリップ情報
				"100" & vbTab & "200" & vbTab &     'ローカルデータクリップ情報
				"70" & vbTab & "70" & vbTab &      'ローカルデータクリップ情報
				"90" & vbTab & "90" & vbTab &      'ローカルデータクリップ情報
				"40" & vbTab & "90" & vbTab &      'ローカルデータクリップ情報
				"90" & vbTab & "80" & vbTab &      'ローカルデータクリップ情報
				"90"                               'ローカルデータクリップ情報
			' Twenty-five widths, one for each detail column 1 to 25; the zeros at positions 14,
			' 21 and 22 fall on Ext0, Ext1 and Ext2.
			.qClpAamCW = "60" & vbTab & "50" & vbTab &     'ローカルデータクリップ情報
				"240" & vbTab & "100" & vbTab &     'ローカルデータクリップ情報
				"60" & vbTab & "60" & vbTab &      'ローカルデータクリップ情報
				"90" & vbTab & "100" & vbTab &     'ローカルデータクリップ情報
				"80" & vbTab & "40" & vbTab &      'ローカルデータクリップ情報
				"40" & vbTab & "80" & vbTab &      'ローカルデータクリップ情報
				"70" & vbTab & "0" & vbTab &      'ローカルデータクリップ情報
				"60" & vbTab & "90" & vbTab &      'ローカルデータクリップ情報
				"90" & vbTab & "90" & vbTab &      'ローカルデータクリップ情報
				"90" & vbTab & "70" & vbTab &      'ローカルデータクリップ情報
				"0" & vbTab & "0" & vbTab &      'ローカルデータクリップ情報
				"50" & vbTab & "50" & vbTab &      'ローカルデータクリップ情報
				"50"                 'ローカルデータクリップ情報
			'
			'*** マスター処理情報 ***
			'
			.bMasFzy = True
			.bMasLrn = True
			.bMasDel = True
			' Two widths separated by one Tab.
			.qClpMasGCW = "480" & vbTab & "200"       'マスタークリップ情報
			.qClpMasKCW = ""           'マスタークリップ情報
			' Thirteen widths of 80, each followed by a Tab, so unlike the other width lists this
			' one ends with a Tab.
			For nIdx = 1 To 13
				.qClpMasKCW = .qClpMasKCW & "80" & vbTab        'マスタークリップ情報
			Next
			' Eighteen widths, of which the first seventeen equal the detail-grid list above,
			' including the 0 at position 14.
			.qClpMasMCW = "60" & vbTab & "50" & vbTab &            'マスタークリップ情報
				"240" & vbTab & "100" & vbTab &            'マスタークリップ情報
				"60" & vbTab & "60" & vbTab &             'マスタークリップ情報
				"90" & vbTab & "100" & vbTab &            'マスタークリップ情報
				"80" & vbTab & "40" & vbTab &             'マスタークリップ情報
				"40" & vbTab & "80" & vbTab &             'マスタークリップ情報
				"70" & vbTab & "0" & vbTab &             'マスタークリップ情報
				"60" & vbTab & "90" & vbTab &             'マスタークリップ情報
				"90" & vbTab & "80"                               'マスタークリップ情報
			' The file name is appended to the user's documents folder path returned by
			' GetFolderPath(Personal).
			.qFilDio = AppCommon.q_AddYen(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) & "ファイル.txt"           'ローカルデータクリップ情報
			.nCboMrkFld = 1                  '区分印フィールド
			.nCboMrkDat = 1                  '区分印入力値
			.bAddHed = False
			.nSrtFld1 = 1                  '行ソート／基準項目（１）
			.nSrtOdr1 = 1                  '行ソート／順序（１）
			' Sort keys 2 and 3 both start on field 18 with order 1.
			.nSrtFld2 = 18                  '行ソート／基準項目（２）
			.nSrtOdr2 = 1                  '行ソート／順序（２）
			.nSrtFld3 = 18                  '行ソート／基準項目（３）
			.nSrtOdr3 = 1                  '行ソート／順序（３）
			.bPrnChg = False
			.bPrnMono = False
			.bPrvCustom = True
			.dPrvZoom = 1                  'ローカルデータクリップ情報
			.bPrvSmt = True
			.bPrvMono = False
			.bAddYen = False
			.bPassive = True
			.bPdfDsp = False
			.qFolDio = AppCommon.q_AddYen(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal))
																																' ファイル一覧用フォルダのパス
			'* 汎用帳票情報
			.nCboDte = 0                        '年月フィールド
			.bMlxPdf = False
			'
			'* 初期値データ *
			.nCboBak = 2                               'バックアップ実行
			.bPwdMry = False
			.qFolEle = AppCommon.q_AddYen(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal))      '電子帳簿データファイル作成
			.nCboEle = 1                               '電子帳簿全体設定
			'
			'*** クラウドサービスファイル取得可否 ***
			'
			.bSkyMdb0A = True                        'メインデータベース
			.bSkyMdb0B = True                        'システムデータベース
			' Likewise, bSkyTplA gates the download of qZzc_FilNme("bas", -1) at start, and
			' bSkyTplB gates its upload at shutdown.
			.bSkyTplA = True                         '電子帳簿テンプレート（帳簿）
			.bSkyTplB = True                         '電子帳簿テンプレート（様式）
		End With

		'
		'*** 印刷設定データ ***
		'
		With LocalSettings.o1Prs

			'* 基本情報 *
			.qPrnSirCop1 = ""                   '自社情報（１）
			.qPrnSirCop2 = ""                   '自社情報（２）
			.qPrnSirCop3 = "様"                 '自社情報（３）
			.qPrnSirPer1 = "様"                 '担当者情報（１）
			.qPrnSirPer2 = ""                   '担当者情報（２）
			.qPrnSirPer3 = ""                   '担当者情報（３）
			.nCboStampS = 3                    '印影枠数	
			.qPrnStampHed1 = "責任者"      '印影欄／ヘッダー（１）
			.qPrnStampHed2 = "責任者"      '印影欄／ヘッダー（２）
			.qPrnStampHed3 = "担 当"       '印影欄／ヘッダー（３）
			.qPrnStampHed4 = ""             '印影欄／ヘッダー（４）
			.qPrnStampHed5 = ""             '印影欄／ヘッダー（５）
			.nCboDteFmt = 4                    '日付表示形式
			.qPrnDteNon = "        年    月    日"             '日付空欄時
			.qPrnMinus = "-"                  'マイナス表示形式
			' VB strings have no escape sequences, so this is a single backslash character, which
			' Japanese fonts commonly render as the yen sign.
			.qPrnMnyFront = "\"                    '金額記号
			.qPrnPutFront = ""                  '金額呼称（表面）
			.qPrnPutBack = "円"                 '金額呼称（裏面）
			.nCboPutStyle = 16                   '金額呼称記載スタイル
			.qPrnSumInc = "税込額"            '合計額情報／税込額
			.qPrnSumNon = "税抜額"            '合計額情報／税抜額
			.qPrnSumTax = "消費税額"          '合計額情報／消費税額
			.nCboSumOrder = 1                    '合計額順序
			.qPrnBtmIka = "【 以下余白 】"      '「以下余白」
			.qPrnBtmNxt = "【 次頁へ続く 】"    '「次頁へ続く」
			.qPrnAarHed = "【 備 考 】"          '備考見出し
																									'*** 書式ごと金額呼称 ***
			.bChkPaper = False        '書式ごと金額呼称設定
			.bChkPdfDetail = False    'ＰＤＦ書式・明細印刷
			.qPrnPutMit = "御見積金額： "                       '金額呼称「御見積金額」
			.qPrnPutUke = ""                                   '金額呼称「注文請書金額」
			.qPrnPutNou = ""                                   '金額呼称「納品書金額」
			.qPrnPutSei = "御請求金額： "                       '金額呼称「御請求金額」
			.qPrnPutRyo = "領収金額： "                         '金額呼称「領収金額」
			.qPrnPutTyu = ""                                   '金額呼称「注文書金額」
			.qPrnPutZyu = ""                                   '金額呼称「受領書金額」
			.qPrnPutKen = ""                                   '金額呼称「検収書金額」
			.qPrnPutSta = ""                                   '金額呼称「自由金額」

			'* ローカルクリップ *
			For nIdx = 1 To z1UltPrf
				' For each index 1 to 20, aZzc_IniPrf receives the slot q1PrfNmeA(nIdx) and
				' returns layout text in qRet, which the Select copies to the matching qClp field;
				' qRet is reused across passes.
				Call AppUtility.aZzc_IniPrf(nIdx, q1PrfNmeA(nIdx), qRet)                      '定型別初期設定
				Select Case nIdx
					Case 1
						.qClp01 = qRet
					Case 2
						.qClp02 = qRet
					Case 3
						.qClp03 = qRet
					Case 4
						.qClp04 = qRet
					Case 5
						.qClp05 = qRet
					Case 6
						.qClp06 = qRet
					Case 7
						.qClp07 = qRet
					Case 8
						.qClp08 = qRet
					Case 9
						.qClp09 = qRet
					Case 10
						.qClp10 = qRet
					Case 11
						.qClp11 = qRet
					Case 12
						.qClp12 = qRet
					Case 13
						.qClp13 = qRet
					Case 14
						.qClp14 = qRet
					Case 15
						.qClp15 = qRet
					Case 16
						.qClp16 = qRet
					Case 17
						.qClp17 = qRet
					Case 18
						.qClp18 = qRet
					Case 19
						.qClp19 = qRet
					Case 20
						.qClp20 = qRet
				End Select
			Next nIdx

		End With
		'
		With AppUtility.o1Row                                              '内部行情報
			' Clears the internal row clipboard and its row count.
			.nClpRowS = 0              '内部行情報
			.qClp = ""                 '内部行情報
		End With
		With AppCommon.o0Upx2                                           'Upx制御情報
			' Update-control data used by b_Upx2 in Main: the executable name is built from
			' z1AppId, and the working folder TmpUpx sits under the app folder.
			.qExe = z1AppId & ".exe"                        'Upx制御情報
			.qNme = z1AppNme                                        'Upx制御情報
			.qFol = AppCommon.q_AppPth(True) & "TmpUpx\"       'Upx制御情報
		End With
		'
		'*** 内部情報 ***
		'
		Call AppUtility.aZzc_IniSch()                                     'スケジュールエリア初期設定

	End Sub

	''' <summary>
	''' Called only when qCst is non-empty and after aZza_Set; it changes limits for three codes and
	''' appends a description to qLicInf, while any other code changes nothing.
	''' </summary>
	Private Sub aZza_LicCst()

		With AppCommon.o0App

			Select Case .qCst
				' Raises company styles to 8 and print layouts to 12, both still within z1UltCop
				' and z1UltPrf.
				Case "x21"	'個別仕様
					AppUtility.o1Max.nCopS = 8
					AppUtility.o1Max.nPrfS = 12
					' Each appended block starts with two CrLf pairs, so it is set off by a blank
					' line from what qLicInf already holds.
					.qLicInf += vbCrLf + vbCrLf + "▼renlaria研究所様 カスタマイズ開発" +
																				vbCrLf + "最大自社情報数を 8に変更" +
																				vbCrLf + "最大印刷書式数を 12に変更"
				' This code only adds text; no limit or flag changes.
				Case "x31"	'個別仕様
					.qLicInf += vbCrLf + vbCrLf + "▼平誠電機株式会社様 カスタマイズ開発" +
																				vbCrLf + "組込費計算機能実装" +
																				vbCrLf + "複数行呼出対応商品マスター機能実装" +
																				vbCrLf + "印刷ページ指定機能実装"
				' Only the layout limit changes, to 10.
				Case "x32"	'個別仕様
					AppUtility.o1Max.nPrfS = 10
					.qLicInf += vbCrLf + vbCrLf + "▼長沼商事株式会社様 カスタマイズ開発" +
																				vbCrLf + "数量合計機能実装" +
																				vbCrLf + "最大印刷書式数を 10に変更"
			End Select

		End With

	End Sub

	''' <summary>
	''' Called only for a non-empty qPay; it appends a heading, then tests qPay for each option code
	''' as a substring, so both can be active at once, e.g. a value containing both "Sx0" and "Dcp"
	''' sets bSx0 and bDcp.
	''' </summary>
	Private Sub aZza_LicPay()

		With AppCommon.o0App

			.qLicInf += vbCrLf + vbCrLf + "▼有料サービス"

			' With no Option Compare statement, InStr compares in binary, so the match is
			' case-sensitive and the code may sit anywhere in the string.
			If InStr(.qPay, "Sx0") > 0 Then
				AppUtility.o1Fnc.bSx0 = True
				.qLicInf += vbCrLf + "弊社サーバー送信機能（1メール単位）"
			End If

			If InStr(AppCommon.o0App.qPay, "Dcp") > 0 Then                               '有料オプション／書類クラウド提示機能
				AppUtility.o1Fnc.bDcp = True
				.qLicInf += vbCrLf + "書類クラウド提示機能"
			End If

		End With

	End Sub

	'
	'*** システムデータベース有無・アプリケーション場所を登録する ***
	'
	Private Sub aZza_Pre(ByRef bRetFst As Boolean)

		' Mode 1 is used where the value comes back through the argument and mode 2 where a value
		' is passed in for storage, the same way aZza_RegGet and aZza_RegSet call b_Reg.
		Const nNew As Integer = 1      '新規モード
		Const nUpd As Integer = 2      '更新モード
		Dim qNbx As String = ""             '「初期起動年月日」クリップ値

		'
		'*** 初期起動年月日を設定する ***
		'		(v.Fst)
		'
		AppCommon.b0Dmy = AppCommon.b_Reg(nNew, z1AppId, "zzz", "app", qNbx, 0, "")                                      '初期起動年月日
		' An empty result marks the first run; because the next call writes the application
		' directory into the same value, every later run finds it non-empty.
		If qNbx = "" Then bRetFst = True

		'
		'*** アプリケーションパスを保存する ***
		'
		AppCommon.b0Dmy = AppCommon.b_Reg(nUpd, z1AppId, "zzz", "app", My.Application.Info.DirectoryPath, 0, "")   'アプリケーションパス

	End Sub

	'
	'*** レジストリから情報を取得する ***
	'
	Private Sub aZza_RegGet()

		Dim qRec As String = ""                '内部レジストリ用（値）
		Dim rDisp As Rectangle				'レジストリ用
		' The primary screen's working area bounds the stored window-position checks below.
		rDisp = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea				'レジストリ用

		With AppCommon.o0App

			'* 基本動作情報 *
			'
			.nPrdSbs = 0
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "sbs", qRec, 0, "")                        '作業種別
			If AppCommon.q_PwdDec(2, qRec, False) = "1" Then .nPrdSbs = 1
			'
			.nPrdKnd = 0
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "knd", qRec, 0, "")                        '作業種別
			' Kind becomes 1 or 2 only for those exact decoded strings and stays 0 otherwise,
			' which Main's start Select sends to the Evr routine.
			Select Case AppCommon.q_PwdDec(2, qRec, False)
				Case "1"
					.nPrdKnd = 1
				Case "2"
					.nPrdKnd = 2
			End Select
			'
			.qNbx = ""                                                                            '作業番号
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "nbx", qRec, 0, "")
			If qRec <> "" Then .qNbx = AppCommon.q_PwdDec(2, qRec, False)
			'
			.nLmt = 0                                                                             '呼出制限件数
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "lmt", qRec, 0, "")
			' Numeric values are decoded first and then converted with n_Cchg.
			If qRec <> "" Then .nLmt = AppCommon.n_Cchg(AppCommon.q_PwdDec(2, qRec, False))
			'
			.qEdi = ""                                                                          '編集権限
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "edi", qRec, 0, "")
			If qRec <> "" Then .qEdi = AppCommon.q_PwdDec(2, qRec, False)
			'
			.nIstS = 1                                                                          '自社設定件数
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "ist", qRec, 0, "")
			' nIstS stays 1 when missing, which aZza_Set maps to three company-style slots.
			If qRec <> "" Then .nIstS = AppCommon.n_Cchg(AppCommon.q_PwdDec(2, qRec, False))
			'
			.qUsrNme = ""                                                                     'ご利用者名称
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "nme", qRec, 0, "")
			If qRec <> "" Then .qUsrNme = AppCommon.q_PwdDec(2, qRec, False)
			'
			.qUsrMal = ""                                                                     'ユーザーメールアドレス
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "mal", qRec, 0, "")
			If qRec <> "" Then .qUsrMal = AppCommon.q_PwdDec(2, qRec, False)
			'
			.qPwd = ""                                                                        'パスワード
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "pwd", qRec, 0, "")
			If qRec <> "" Then
				' Decoding runs mode 2 and then mode 1, the reverse of the nesting in aZza_RegSet.
				qRec = AppCommon.q_PwdDec(2, qRec, False)
				.qPwd = AppCommon.q_PwdDec(1, qRec, False)
			End If
			'
			.nSvrNbr = 0                                                                      'サーバー
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "svr", qRec, 0, "")
			If qRec <> "" Then .nSvrNbr = AppCommon.n_Cchg(AppCommon.q_PwdDec(2, qRec, False))
			'
			.qCst = ""                  '有料サービス／無制限
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "cst", qRec, 0, "")
			If qRec <> "" Then .qCst = AppCommon.q_PwdDec(2, qRec, False)
			'
			.qPay = ""                 '有料オプション
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "pay", qRec, 0, "")
			If qRec <> "" Then .qPay = AppCommon.q_PwdDec(2, qRec, False)
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "app", qRec, 0, "")
			If qRec <> "" Then .qAppNme = AppCommon.q_PwdDec(2, qRec, False)                 'アプリケーション名称
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "inf", qRec, 0, "")
			If qRec <> "" Then .qLicInf = AppCommon.q_PwdDec(2, qRec, False)                 '制限解除メッセージ情報
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "reg", qRec, 0, "")
			If qRec <> "" Then .qUsrReg = AppCommon.q_PwdDec(2, qRec, False)                 'ご利用者
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "mes", qRec, 0, "")
			If qRec <> "" Then .qMesDtx = AppCommon.q_PwdDec(2, qRec, False)                 '「弊社からのメッセージ」テキスト情報
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "bak", qRec, 0, "")
			If qRec <> "" Then .qCldBak = AppCommon.q_PwdDec(2, qRec, False)                 '前回クラウドバックアップ情報（クラウドバックアップ通知実施年月日）
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "bax", qRec, 0, "")
			If qRec <> "" Then .qCldBax = AppCommon.q_PwdDec(2, qRec, False)                 '前回クラウドバックアップ情報（クラウドバックアップ通知スパン）
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "baq", qRec, 0, "")
			If qRec <> "" Then .qCldBaq = AppCommon.q_PwdDec(2, qRec, False)                 '前回クラウドバックアップ情報（クラウドバックアップ通知確認）
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "pwm", qRec, 0, "")
			If qRec <> "" Then .qPwdMry = AppCommon.q_PwdDec(2, qRec, False)                 'パスワードメモ
			'
			'* 利用可能情報 *
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "grp", qRec, 0, "")
			' Group and category are stored without encoding, so they are converted directly; the
			' group number is range-checked later in aZza_Set.
			If qRec <> "" Then .nGrpNow = AppCommon.n_Cchg(qRec)                             '前回作業グループ
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "ctg", qRec, 0, "")
			If qRec <> "" Then .nCtg = AppCommon.n_Cchg(qRec)                                'カテゴリー
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "fol", qRec, 0, "")
			If qRec <> "" Then .qFolDatE = AppCommon.q_PwdDec(2, qRec, False)                'データフォルダ
			' In development the stored folder is ignored and the app's own date folder is used.
			If AppCommon.b_Dev = True Then .qFolDatE = AppCommon.q_AppPth(True) & z1FolDatE
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "cnt", qRec, 0, "")
			If qRec <> "" Then .mCntS = AppCommon.m_Cchg(AppCommon.q_PwdDec(2, qRec, False))     '利用回数
			' Incremented on every start, from the stored value or, when none is stored, from the
			' value mCntS already holds.
			.mCntS += 1
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "mdi", qRec, 0, "")            'MDI表示/新規表示設定
			If qRec <> "" Then
				.nMdiWin = AppCommon.n_Cchg(qRec)                              'MDI表示/新規表示設定
				' Only 1 and 2 are kept; e.g. a stored 3 or 0 becomes 2.
				Select Case .nMdiWin
					Case 1, 2                                                        '列挙範囲内はそのまま（いわゆる正常値）
					Case Else
						.nMdiWin = 2                                                 '列挙範囲外であればMDIフォームで表示
				End Select
			End If

			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "lft", qRec, 0, "")            'MDI左位置
			If qRec <> "" Then
				.nMdiLft = AppCommon.n_Cchg(qRec)
				' The accepted range is 1 to the working width minus 30; e.g. with a 1920-pixel
				' working area, 1900 and 0 both reset to 0 while 1890 is kept.
				If .nMdiLft < 1 OrElse .nMdiLft > rDisp.Width - 30 Then .nMdiLft = 0
			End If
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "top", qRec, 0, "")            'MDI上位置
			If qRec <> "" Then
				.nMdiTop = AppCommon.n_Cchg(qRec)
				' The same rule applies to the top position against the working height minus 30.
				If .nMdiTop < 1 OrElse .nMdiTop > rDisp.Height - 30 Then .nMdiTop = 0
			End If
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "wid", qRec, 0, "")            'MDI幅位置
			If qRec <> "" Then
				' Only positive sizes replace the default; a zero or negative stored value keeps
				' 840 here, or 800 for the height below.
				If AppCommon.n_Cchg(qRec) > 0 Then .nMdiWid = AppCommon.n_Cchg(qRec)
			End If
			'
			AppCommon.b0Dmy = AppCommon.b_Reg(1, z1AppId, "app", "hei", qRec, 0, "")            'MDI高位置
			If qRec <> "" Then
				If AppCommon.n_Cchg(qRec) > 0 Then .nMdiHei = AppCommon.n_Cchg(qRec)
			End If
			'
		End With
		'

	End Sub

	''' <summary>
	''' Kind-2 shutdown: uploads the current group's file, then the system file if bSkyMdb0B and the
	''' template file if bSkyTplB, and finally moves each database listed by nZzc_MdbS to its backup
	''' name.
	''' </summary>
	Public Sub aZza_SkyEnd()

		Dim nErr As Integer = 0         '汎用（Err）
		Dim nIdx As Integer         '汎用（Idx）
		Dim nMdbS As Integer            'アクセスデータベース総数
		Dim qMsg As String = ""            'メッセージ
		Dim qSrc As String = ""            '汎用（ファイル・フォルダパス）
		Dim qFil As String = ""            '複写元ファイルパス
		Dim qToo As String = ""           '複写先ファイルパス
		' Both arrays are sized from o1Max.nGrpS and filled by nZzc_MdbS, which also returns how
		' many entries to use.
		Dim qMdb(AppUtility.o1Max.nGrpS + 1) As String				 'データベース名称
		Dim qMdbBak(AppUtility.o1Max.nGrpS + 1) As String		'データベースバックアップ名称

		' The second argument selects the file: the group number for the group file, 0 for the
		' system file, -1 for the template file.
		qSrc = AppUtility.qZzc_FilNme("bas", AppCommon.o0App.nGrpNow)                 'システムグループ・ファイルパス名を取得する
aZza_SkyEnd_LoopGrp:
		If CloudService.bSky_UseUpl(qSrc, nErr, qMsg) = False Then           'Skyサーバーファイル送信処理
			If MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) = True Then
				GoTo aZza_SkyEnd_LoopGrp                            'ファイルエラーが発生した場合のリトライ処理
			Else
				' Declining a retry leaves the routine at once, so the later uploads and the moves
				' are skipped for this run; unlike the start routines, q1Flw is left unchanged.
				Exit Sub
			End If
		End If
		'
		If LocalSettings.o1Lcl.bSkyMdb0B = True Then
			qSrc = AppUtility.qZzc_FilNme("bas", 0)
aZza_SkyEnd_LoopSys:
			If CloudService.bSky_UseUpl(qSrc, nErr, qMsg) = False Then           'Skyサーバーファイル送信処理
				If MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) = True Then
					GoTo aZza_SkyEnd_LoopSys                            'ファイルエラーが発生した場合のリトライ処理
				Else
					Exit Sub
				End If
			End If
		End If
		'
		If LocalSettings.o1Lcl.bSkyTplB = True Then                                'システムスキーマ
			qSrc = AppUtility.qZzc_FilNme("bas", -1)
aZza_SkyEnd_LoopTpl:
			If CloudService.bSky_UseUpl(qSrc, nErr, qMsg) = False Then           'Skyサーバーファイル送信処理
				If MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) = True Then
					GoTo aZza_SkyEnd_LoopTpl                            'ファイルエラーが発生した場合のリトライ処理
				Else
					Exit Sub
				End If
			End If
		End If
		'
		nMdbS = AppUtility.nZzc_MdbS(qMdb, qMdbBak)
		' Each database is moved from its name to its backup name within the data folder;
		' declining a retry moves on to the next file.
		For nIdx = 1 To nMdbS                'クラウドアクセス処理情報設定
			qFil = AppUtility.qZzc_FolDat & qMdb(nIdx)              'ローカルファイル情報
			qToo = AppUtility.qZzc_FolDat & qMdbBak(nIdx)           '
aZza_SkyEnd_Loop:
			If AppCommon.b_FilMve(qFil, qToo, nErr, qMsg) = False Then
				If MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) = True Then
					GoTo aZza_SkyEnd_Loop
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Kind-2 startup: offers to upload files left from an unfinished session, downloads the system
	''' file and reloads settings, then downloads the current group's file and the template file.
	''' </summary>
	Private Sub aZza_SkyFst()

		Dim nErr As Integer = 0         '汎用（Err）
		Dim nMdbS As Integer        'アクセスデータベース総数
		Dim nIdx As Integer         '汎用（Idx）
		Dim qMsg As String = ""        'メッセージ
		Dim qSrc As String = ""        '汎用（ファイル・フォルダパス）
		Dim qSys As String          'マスターデータベース・ファイルパス名
		Dim qMdb(AppUtility.o1Max.nGrpS + 1) As String                 'アクセスデータベース情報
		Dim qMdbBak(AppUtility.o1Max.nGrpS + 1) As String              'アクセスデータベース（brc）情報

		'
		'*** ローカルファイル存在チェック ***
		'
		nMdbS = AppUtility.nZzc_MdbS(qMdb, qMdbBak)
		' A non-zero count from nZzc_MdbS is what the confirmation below describes as files left
		' from a session that did not finish normally.
		If nMdbS > 0 Then
			AppCommon.q0Msg = "ローカル環境に、（なにがしかのアクシデント等で）前回正常処理前のファイルが存在します。" & vbCrLf & vbCrLf &
										"そのファイルを、スカイサーバーにアップロードしますか？" & vbCrLf & vbCrLf &
										"（通常は［はい］を選択しますが、マルチインストールの場合は慎重にご判断ください）"
			AppCommon.q0Ttl = "■ ファイルアップロード ■"
			' Only a return of 1 from the yes/no box starts the uploads; declining a retry for one
			' file skips just that file.
			If MessageBoxHelper.n_MsgBox(2, AppCommon.q0Msg, AppCommon.q0Ttl, 0, True) = 1 Then
				For nIdx = 1 To nMdbS
aZza_SkyFst_LoopUpl:
					If CloudService.bSky_UseUpl(qMdb(nIdx), nErr, qMsg) = False Then
						If MessageBoxHelper.b_ErrRetry(nErr, "ファイルエラー", qMsg) = True Then
							GoTo aZza_SkyFst_LoopUpl                            'ファイルエラーが発生した場合のリトライ処理
						End If
					End If
				Next
			End If
		End If

		'
		'*** システムデータベース取得 ***
		'
		If LocalSettings.o1Lcl.bSkyMdb0A = True Then
			' If the user will not retry a failed download, q1Flw is set to "end" and the routine
			' returns; Main checks that flag before opening the main form.
			qSrc = AppUtility.qZzc_FilNme("bas", 0)                                                 '@@@v8(システムデータベース取得)
aZza_SkyFst_Loop:
			If CloudService.bSky_UseDwl(qSrc, 0, nErr, qMsg) = False Then           'Skyサーバーファイル取得処理
				If MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qMsg) = True Then
					GoTo aZza_SkyFst_Loop                            'ファイルエラーが発生した場合のリトライ処理
				Else
					q1Flw = "end"
					Exit Sub
				End If
			End If
		End If
		' Main already ran these loads once; running them again after the download replaces those
		' values with what bZzf_Lod reads now.
		AppCommon.b0Dmy = LocalSettings.bZzf_Lod("ini")                    '初期値データを読込する
		AppCommon.b0Dmy = LocalSettings.bZzf_Lod("hed")                    'ヘッダーデータを読込する
		AppCommon.b0Dmy = LocalSettings.bZzf_Lod("prs")                    '印刷設定データを読込する

		'
		'*** マスターファイル取得 ***
		'
		qSys = AppUtility.qZzc_FilNme("bas", AppCommon.o0App.nGrpNow)														 'マスターデータベースパス名
aZza_SkyFst_Loop2:
		If CloudService.bSky_UseDwl(qSys, AppCommon.o0App.nGrpNow, nErr, qMsg) = False Then           'Skyサーバーファイル取得処理
			If MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qMsg) = True Then
				GoTo aZza_SkyFst_Loop2                            'ファイルエラーが発生した場合のリトライ処理
			Else
				q1Flw = "end"
				Exit Sub
			End If
		End If

		'
		'*** 基本守秘ファイル取得 ***
		'
		If LocalSettings.o1Lcl.bSkyTplA = True Then
			qSrc = AppUtility.qZzc_FilNme("bas", -1)
aZza_SkyFst_Loop3:
			If CloudService.bSky_UseDwl(qSrc, AppCommon.o0App.nGrpNow, nErr, qMsg) = False Then           'Skyサーバーファイル取得処理
				If MessageBoxHelper.b_ErrRetry(nErr, "クラウドエラー", qMsg) = True Then
					GoTo aZza_SkyFst_Loop3                            'ファイルエラーが発生した場合のリトライ処理
				Else
					' Declining sets "end" as the other downloads do; no Exit Sub is needed
					' because this is the last step.
					q1Flw = "end"
				End If
			End If
		End If

	End Sub

End Module
