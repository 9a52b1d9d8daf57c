Option Strict Off
Option Explicit On

''' <summary>
''' 実行環境（OS）の確認
''' </summary>
Module OsVersionCheck

    '@------------------------------------------------------------------------------
    '　OSバージョン・ビルド番号の確認（jVerL～jVerH、nBldL 以上 nBldH 未満の Windows なら True）
    '　　範囲外・Windows 以外は その旨（対応OS qOsx、問合せ先 qUrl）を表示し、
    '　　bCnf が True なら 続行するかを確認する（続行で True）
    '-------------------------------------------------------------------------------
    Public Function bSrt_WinVer(ByVal jVerL As Decimal, ByVal jVerH As Decimal, ByVal nBldL As Integer, ByVal nBldH As Integer,
                                ByVal qApp As String, ByVal qOsx As String, ByVal bCnf As Boolean, ByVal qUrl As String) As Boolean
        Dim oOs As OperatingSystem = Environment.OSVersion
        Dim qMsg As String

        If oOs.Platform = PlatformID.Win32NT Then
            Const qKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
            ' Registry values are used when present, because Environment.OSVersion can report an
            ' older version to programs without a compatibility manifest; GetValue returns Nothing
            ' when the value is missing, and OSVersion is used then.
            Dim nMaj As Integer = CInt(If(Microsoft.Win32.Registry.GetValue(qKey, "CurrentMajorVersionNumber", Nothing), oOs.Version.Major))
            Dim nMin As Integer = CInt(If(Microsoft.Win32.Registry.GetValue(qKey, "CurrentMinorVersionNumber", Nothing), oOs.Version.Minor))
            ' CurrentBuildNumber is stored as a string, so Val turns it into a number, for example
            ' "19045" into 19045.
            Dim nBld As Integer = CInt(Val(If(Microsoft.Win32.Registry.GetValue(qKey, "CurrentBuildNumber", Nothing), oOs.Version.Build)))
            ' Major plus minor over ten: Windows 6.3 gives 6.3 and 10.0 gives 10.0.
            Dim jVer As Decimal = nMaj + CDec(nMin) / 10
            ' The version range includes both ends, but nBldH is excluded; for example with nBldL
            ' 10240 and nBldH 22000, build 19045 passes and 22000 fails.
            If jVer >= jVerL AndAlso jVer <= jVerH AndAlso nBld >= nBldL AndAlso nBld < nBldH Then Return True
            qMsg = "このパソコンの OS（Windows " & nMaj & "." & nMin & " ビルド " & nBld & "）は、" & qApp & " の対応OSの範囲外です。"
        Else
            qMsg = "このパソコンの OS（" & oOs.VersionString & "）は Windows ではありません。" & qApp & " は Windows 用のソフトです。"
        End If
        qMsg &= vbCrLf & vbCrLf & "◆対応OS：" & qOsx & vbCrLf & "◆お問い合わせ：" & qUrl

        If bCnf Then
            ' Only OK returns 1, so Cancel or the close box gives False; nSec 0 means the box
            ' waits for an answer.
            Return MessageBoxHelper.n_MsgBox(2, qMsg & vbCrLf & vbCrLf & "このまま続行しますか？", "■ OS確認 ■", 0, True) = 1
        End If
        ' Without confirmation the check always fails after showing the error.
        AppCommon.n0Dmy = MessageBoxHelper.n_MsgBox(4, qMsg, "■ OS確認 ■", 0, True)
        Return False
    End Function

End Module
