Option Strict On
Option Explicit On

Namespace My
    '自動更新の起動設定（スタートアップフォーム：MainForm）
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            ' False lets a second copy start; MainForm runs its own duplicate check through
            ' b_AppOne outside development mode.
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            ' The updater exits as soon as MainForm closes, so every Me.Close in it ends the
            ' process.
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AutoUpdater.MainForm
        End Sub
    End Class
End Namespace
