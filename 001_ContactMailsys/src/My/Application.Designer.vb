Option Strict On
Option Explicit On

Namespace My

    'メモ: このファイルは自動生成されるプロジェクト設定（アプリケーション フレームワーク）に相当します。
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ContactMailsys.MainForm
        End Sub

        ' MainForm closes itself in Load on its error paths; Windows then just ends the program, while
        ' Mono's Application.Run throws ObjectDisposedException for the closed form.
        Protected Overrides Sub OnRun()
            Try
                MyBase.OnRun()
            Catch ex As ObjectDisposedException When ex.ObjectName = GetType(Global.ContactMailsys.MainForm).FullName
            End Try
        End Sub
    End Class
End Namespace
