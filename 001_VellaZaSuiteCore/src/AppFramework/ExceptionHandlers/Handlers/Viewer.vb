' Two handlers record how long the app has run since its last launch and the exception caught into
' shared Core state. Each then fills the report list of a Main form through MantisBT.BuildReport
' and shows it modally. When the dialog closes, each restarts the app if the user chose restart.
Imports System.Threading
Imports System.Windows.Forms
Imports VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Forms
Imports VellaZa.Suite.FileSystem.IO
Imports VellaZa.Suite.Metro

Namespace AppFramework.ExceptionHandlers.Handlers
    <System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers.Viewer")>
    Friend Class Viewer
        ''' <summary>
        ''' Its signature fits a ThreadExceptionEventHandler, where the exception arrives typed.
        ''' </summary>
        Friend Shared Sub CatchException(sender As Object, e As ThreadExceptionEventArgs)
            ' Gets the currently running time
            Core.AppRunningTime = Date.Now.Subtract(Core.Parent.Statistics.LastLaunched.Value)

            ' Gets the details of the exception
            Core.AppException = e.Exception

            ' This gets exception details
            Using form = New Main
                MantisBT.BuildReport(form.lvwReportDetails_Details)
                form.ShowDialog()
                ' ExitChoice is only read once ShowDialog returns, so a restart happens after the
                ' user closes the dialog.
                If form.ExitChoice = Main.ExitChoices.RestartApplication Then Core.Parent.Restart()
            End Using
        End Sub

        Friend Shared Sub CatchDomainException(sender As Object, e As UnhandledExceptionEventArgs)
            ' Gets the currently running time
            Core.AppRunningTime = Date.Now.Subtract(Core.Parent.Statistics.LastLaunched.Value)

            ' Gets the details of the exception
            Core.AppException = CType(e.ExceptionObject, Exception)

            ' This gets exception details
            Using form = New Main
                MantisBT.BuildReport(form.lvwReportDetails_Details)
                form.ShowDialog()
                If form.ExitChoice = Main.ExitChoices.RestartApplication Then Core.Parent.Restart()
            End Using
        End Sub
    End Class
End Namespace
