Option Strict Off
Option Explicit On

Imports Ionic.Zip

''' <summary>
''' パスワード付き zip（データファイルのバックアップ・リストア・旧版データの取込）
''' </summary>
Module ZipHelper

	'@------------------------------------------------------------------------------
	'　圧縮（qPthA(1～nFilS) のファイルを qFolZip & qNme & ".zip" に、パスワード qPwd で、
	'　　書庫内フォルダ qDir（"" は直下）に収める）
	'-------------------------------------------------------------------------------
	Public Function bXc1_ZipFilPak(ByVal nFilS As Integer, ByVal qPthA() As String, ByVal qFolZip As String, ByVal qPwd As String, ByVal qNme As String, ByVal qDir As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			Using oZip As New ZipFile()
				' The password is set before any AddFile, so DotNetZip encrypts every entry added
				' below with qPwd.
				oZip.Password = qPwd
				' Paths are read from index 1 through nFilS, so qPthA(0) is never used and an
				' nFilS of 0 adds no files.
				For nIdx As Integer = 1 To nFilS
					oZip.AddFile(AppCommon.q_PthOs(qPthA(nIdx)), qDir)
				Next
				' Save runs only after every AddFile has succeeded; an AddFile that throws skips
				' Save and goes to the Catch.
				oZip.Save(AppCommon.q_PthOs(AppCommon.q_AddYen(qFolZip) & qNme & ".zip"))
			End Using
			Return True
		Catch ex As Exception
			' Failures come back as False plus the ByRef number and message, not as an exception
			' to the caller.
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

	'@------------------------------------------------------------------------------
	'　展開（qPthA(1～nFilS) の zip を、パスワード qPwd で qFolTgt に上書き展開する）
	'-------------------------------------------------------------------------------
	Public Function bXc1_ZipFilExp(ByVal nFilS As Integer, ByVal qPthA() As String, ByVal qFolTgt As String, ByVal qPwd As String,
								   Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
		Try
			' Archives are extracted one after another into the same folder with overwrite, so a
			' file found in two archives ends up as the later copy; a failure stops the loop and
			' keeps whatever earlier archives already wrote.
			For nIdx As Integer = 1 To nFilS
				Using oZip As ZipFile = ZipFile.Read(AppCommon.q_PthOs(qPthA(nIdx)))
					For Each oEnt As ZipEntry In oZip
						oEnt.ExtractWithPassword(AppCommon.q_PthOs(qFolTgt), ExtractExistingFileAction.OverwriteSilently, qPwd)
					Next
				End Using
			Next
			Return True
		Catch ex As Exception
			nRetErr = Err.Number : qRetErr = ex.Message
			Return False
		End Try
	End Function

End Module
