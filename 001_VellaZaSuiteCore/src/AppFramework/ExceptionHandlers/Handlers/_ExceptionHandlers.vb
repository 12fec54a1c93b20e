' Records exceptions through the shared App held in Core's parent field. Core keeps that App, the
' last caught exception and the elapsed run time. Log's two handlers fill those fields from the
' thread-exception and domain-exception events and write a Fatal entry under "System". Core's
' first-chance handler only writes a Warning entry. The parent must be set, and its statistics
' must hold a last-launched time, before any handler runs.
Imports VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers
Imports Newtonsoft.Json
Imports System.Xml.Serialization

Namespace AppFramework.ExceptionHandlers.Handlers

    <XmlType(TypeName:="VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers.Core")>
    Public Class Core

        Friend Shared AppRunningTime As TimeSpan
        Friend Shared AppException As Exception

        <XmlIgnore, JsonIgnore>
        Protected Friend Shared _parent As App

        <JsonIgnore>
        <XmlIgnore>
        Public Shared ReadOnly Property Parent As App
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>
        ''' Runs for every thrown exception, even ones later caught, so it leaves AppException and
        ''' AppRunningTime untouched.
        ''' </summary>
        Friend Shared Sub CatchFirstChanceException(sender As Object, e As Runtime.ExceptionServices.FirstChanceExceptionEventArgs)
            Parent.AddLogEntryIfEnabled(String.Format("First chance exception caught: {0}. StackTrace: {1}", e.Exception.Message,
                e.Exception.StackTrace), Logging.Levels.Warning, "Exceptions")
        End Sub
    End Class

    <XmlType(TypeName:="VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers.Log")>
    Friend Class Log
        Friend Shared Sub CatchException(sender As Object, e As Threading.ThreadExceptionEventArgs)
            Dim AppEnd As Date = Date.Now
            ' Run time spans the last recorded launch to now, e.g. 10:00:00 to 10:05:30 gives
            ' 00:05:30.
            Core.AppRunningTime = AppEnd.Subtract(Core.Parent.Statistics.LastLaunched.Value)
            Core.AppException = e.Exception
            Core.Parent.Logging.Add($"EXCEPTION CAUGHT. Message: {Core.AppException.Message}; StackTrace: {Core.AppException.StackTrace}",
                Logging.Levels.Fatal,
                "System")
        End Sub

        Friend Shared Sub CatchDomainException(sender As Object, e As UnhandledExceptionEventArgs)
            Dim AppEnd As Date = Date.Now
            Core.AppRunningTime = AppEnd.Subtract(Core.Parent.Statistics.LastLaunched.Value)
            ' The domain event passes the exception as Object, so it is cast before being stored.
            Core.AppException = CType(e.ExceptionObject, Exception)
            Core.Parent.Logging.Add($"EXCEPTION CAUGHT. Message: {Core.AppException.Message}; StackTrace: {Core.AppException.StackTrace}",
                Logging.Levels.Fatal,
                "System")
        End Sub
    End Class
End Namespace
