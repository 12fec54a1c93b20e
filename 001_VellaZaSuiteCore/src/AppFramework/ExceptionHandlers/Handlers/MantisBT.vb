' Reports unhandled exceptions in two ways: it shows the details in a dialog, and it can submit
' them as an issue to a Mantis bug tracker through MantisSharp. The shared catchers record the
' exception and the uptime in AppException and AppRunningTime, inherited from Core, log the crash,
' then fill the dialog's list view through BuildReport and restart the app if the user asks.
' BuildAndSendMantisReport reads the same shared fields, builds a Markdown report from the
' MantisDetails_ helpers and creates the issue. A catcher must run first, because neither the list
' view nor the Markdown report receives the exception any other way. Both views gather mostly the
' same facts, but the Markdown version keeps only lines whose values differ from the usual
' defaults.
Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Core.AppFramework.Logging
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports MantisSharp
Imports System.ComponentModel

Namespace AppFramework.ExceptionHandlers.Handlers
    ''' <summary>
    ''' Gives the type a fixed XML type name, so XmlSerializer uses this string rather than a name
    ''' taken from the class itself.
    ''' </summary>
    <System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers.MantisBT")>
    Friend Class MantisBT
        Inherits Core
        Implements IHandler

#Region " Fields "
        ''' <summary>
        ''' Opens and closes every section title in the Markdown report, so APPLICATION INFORMATION
        ''' is written as the heading text wrapped on both sides by these four hash marks.
        ''' </summary>
        Private Const REPORT_HEADING As String = "####"

#End Region

        ''' <summary>
        ''' Hidden from IntelliSense by default. Each list view row stores one of these values in
        ''' its Tag, so code can tell what a row holds without parsing its display text.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <System.Xml.Serialization.XmlType("VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers.MantisBT.ReportItems")>
        Public Enum ReportItems As Integer
            Application_Name = 0
            Application_Version = 1
            Application_BuildDate = 2
            Application_Uptime = 3
            Application_CommandLine = 4
            Application_OpenForms = 5
            AppFramework_Version = 6
            AppFramework_State = 7
            AppFramework_Systray = 8
            AppFramework_PortableMode = 9
            AppFramework_Theming = 10
            AppFramework_Languages = 11
            AppFramework_Ports = 12
            AppFramework_HasStartupErrors = 13
            AppFramework_LaunchCount = 14
            AppFramework_TotalDuration = 15
            ''' <summary>
            ''' The three Exception_ values are reused for every exception in the chain. The row's
            ''' group, Exception, Exception 1 and so on, tells which exception a row belongs to.
            ''' </summary>
            Exception_Error = 16
            Exception_StackTrace = 17
            Exception_Source = 18
            Environment_Displays = 19
            Environment_NetFrameworks = 20
            Environment_NetFrameworkVersion = 21
            Environment_Culture = 22
            Environment_InputLanguage = 23
            Environment_VisualStyles = 24
            System_Id = 25
            System_IsAdmin = 26
            System_OperatingSystem = 27
            System_PhysicalMemory = 28
            System_VirtualMemory = 29
            System_Cpus = 30
            System_NetworkAvailable = 31
            System_BootMode = 32
            System_BatteryStatus = 33
            System_ScreenOrientation = 34
            System_ShowSounds = 35
            System_TerminalServerSession = 36
            ''' <summary>
            ''' Every additional-data row carries this single value, whatever its name.
            ''' </summary>
            AdditionalData = 37
        End Enum

#Region " IHandler "

        ''' <summary>
        ''' These interface members have empty bodies. The work is done by the shared CatchException
        ''' and CatchDomainException below.
        ''' </summary>
        Private Sub IHandler_CatchException(sender As Object, e As System.Threading.ThreadExceptionEventArgs) Implements IHandler.CatchException
        End Sub

        Private Sub IHandler_CatchDomainException(sender As Object, e As UnhandledExceptionEventArgs) Implements IHandler.CatchDomainException
        End Sub

        Public Sub CatchFirstChanceException(sender As Object, e As Runtime.ExceptionServices.FirstChanceExceptionEventArgs) Implements IHandler.CatchFirstChanceException
        End Sub

#End Region

#Region " Catchers "

        ''' <summary>
        ''' Handles an exception on a UI thread. It records uptime and the exception, logs at Fatal,
        ''' shows the report dialog modally and restarts only if the user picks that choice.
        ''' AppException must be set before BuildReport runs, because BuildReport reads it.
        ''' </summary>
        Friend Shared Sub CatchException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)

            ' The uptime is measured from the last launch time. Both uptime formatters read this
            ' shared value later, so it is captured at catch time rather than when the report is
            ' built.
            AppRunningTime = (DateTime.Now - Parent.Statistics.LastLaunched.Value)

            ' Stored in shared state because BuildReport and doBuildAndSendMantisReport take no
            ' exception argument.
            AppException = e.Exception

            If Parent IsNot Nothing Then
                ' Logged before the dialog opens, so the crash entry is already in the log that
                ' the submitted report can include.
                Parent.Logging.Add(String.Format("An exception has been caught: {0}", e.Exception.Message), Levels.Fatal, "AppFramework")
            End If

            ' The Using block disposes the dialog after it closes. ExitChoice is read inside the
            ' block, while the form still exists.
            Using frm As New Forms.Main
                ' The list is filled before ShowDialog, so the rows are already there when the
                ' modal window appears.
                BuildReport(frm.lvwReportDetails_Details)
                frm.ShowDialog()
                ' Any other exit choice falls through, and the handler simply returns.
                If frm.ExitChoice = Forms.Main.ExitChoices.RestartApplication Then Parent.Restart()
            End Using

        End Sub

        ''' <summary>
        ''' Same flow as CatchException, for exceptions that reach the AppDomain's
        ''' unhandled-exception event.
        ''' </summary>
        Friend Shared Sub CatchDomainException(sender As Object, e As UnhandledExceptionEventArgs)

            AppRunningTime = (DateTime.Now - Parent.Statistics.LastLaunched.Value)

            ' ExceptionObject is typed as Object, so it is cast to Exception before it is stored
            ' and logged.
            AppException = DirectCast(DirectCast(e, UnhandledExceptionEventArgs).ExceptionObject, Exception)

            If Parent IsNot Nothing Then
                Parent.Logging.Add(String.Format("A domain exception has been caught: {0}", DirectCast(DirectCast(e, UnhandledExceptionEventArgs).ExceptionObject, Exception).Message), Levels.Fatal, "AppFramework")
            End If

            Using frm As New Forms.Main
                BuildReport(frm.lvwReportDetails_Details)
                frm.ShowDialog()
                If frm.ExitChoice = Forms.Main.ExitChoices.RestartApplication Then Parent.Restart()
            End Using

        End Sub

#End Region

#Region " Mantis BT "

#Disable Warning BC42105
#Disable Warning BC42106

        ''' <summary>
        ''' Runs the blocking network work of doBuildAndSendMantisReport on a thread-pool thread
        ''' through Task.Run, so the caller is not blocked while it waits. The result passes through
        ''' a TaskCompletionSource that is already completed, so the final Await returns at once. An
        ''' exception that escapes the worker surfaces at the first Await, before SetResult runs.
        ''' </summary>
        Friend Shared Async Function BuildAndSendMantisReport(includeLog As Boolean, userComment As String) As Task(Of (Success As Boolean, ReportUrl As String, ErrorMessage As String))
            Dim tcs As New TaskCompletionSource(Of (Success As Boolean, ReportUrl As String, ErrorMessage As String))
            tcs.SetResult(Await Task.Run(Function() doBuildAndSendMantisReport(includeLog, userComment)))
            Return Await tcs.Task
        End Function

#Enable Warning BC42105
#Enable Warning BC42106

#Region " Private Methods "

        ''' <summary>
        ''' Sends a report in these steps: create a client from the configured URL and token, fetch
        ''' the projects, find the matching project, build the Markdown body in a fixed section
        ''' order, then create the issue. A failure while fetching projects or creating the issue is
        ''' returned as (False, Nothing, message) instead of being thrown. On success it returns the
        ''' link to the new issue.
        ''' </summary>
        Private Shared Function doBuildAndSendMantisReport(includeLog As Boolean, userComment As String) As (Success As Boolean, ReportUrl As String, ErrorMessage As String)

            Dim client As New MantisClient(Parent.Exceptions.SubmissionUrl, Parent.Exceptions.SubmissionApiToken)

            ' get a list of projects
            Dim projects As IEnumerable(Of MantisSharp.Project) = Nothing

            Try
                ' This is the first call that reaches the server, so a WebException here is
                ' reported as the server being unreachable rather than as a rejection.
                projects = client.GetProjects()
            Catch ex As Net.WebException
                Return (False, Nothing, String.Format("There was a problem contacting the submission server.{0}{1}This computer may not have internet access, a firewall may be blocking {2} from acessing the internet, or the submission server itself may be down.||    Website: {3}", vbCrLf, vbCrLf, Parent.Settings.Application.Name, Parent.Exceptions.SubmissionUrl))
            Catch ex As Exception
                Return (False, Nothing, String.Format("An unknown error ocurred while trying to submit the exception information.{0}{1}The error was: {2}", vbCrLf, vbCrLf, ex.Message))
            End Try

            ' A Nothing result with no exception means the server answered but sent no project
            ' list.
            If projects Is Nothing Then Return (False, Nothing, "Despite the submission server being contactable, it doesn't appear to be returning the correct information for accepting crash reports.")

            Dim projectInfo As MantisSharp.Project = Nothing
            ' A non-empty OverriddenProjectName takes priority over the application name. The name
            ' is lowercased and compared with each lowercased project name, so an app named Notes
            ' matches a server project NOTES.
            Dim projectName As String = If(
                Parent.Exceptions.OverriddenProjectName.IsNotEmpty,
                Parent.Exceptions.OverriddenProjectName,
                Parent.Settings.Application.Name
            ).ToLower()

            ' The first match wins. If two projects differ only in letter case, the one earlier in
            ' the server's list is used.
            For Each proj In projects
                If proj.Name.ToLower() = projectName Then
                    projectInfo = proj
                    Exit For
                End If
            Next

            ' If no project has that name, this application has nowhere to file its report.
            If projectInfo Is Nothing Then Return (False, Nothing, "The submission server says that this application cannot submit crash reports.")


            ' build the body for the report
            Dim reportBody As String

            ' start
            reportBody = String.Format("_This report has been created by the [AppFramework framework](http://software.example/?id=framework) on which the **{0}** application has been built.{1}This report has been submitted with the user's express permission._{2}------ {3}", Parent.Settings.Application.Name, vbCrLf, vbCrLf, vbCrLf)

            ' Sections are appended in a fixed order: application, exceptions, additional
            ' information (only if present), AppFramework, system, environment, user comments
            ' (only if present) and the log. Each section is followed by a line break.
            reportBody &= String.Format("{0} APPLICATION INFORMATION {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
            reportBody &= String.Format("{0}{1}", MantisDetails_Application(), vbCrLf)

            ' No section title is added here, because MantisDetails_Exceptions writes its own
            ' headings for each exception.
            reportBody &= String.Format("{0}{1}", MantisDetails_Exceptions(AppException), vbCrLf)

            ' Built once and kept, so an empty result can skip its heading.
            ' MantisDetails_AdditionalInformation returns an empty string when there is no data.
            Dim additionalInfo As String = MantisDetails_AdditionalInformation()
            If additionalInfo.IsNotEmpty Then
                reportBody &= String.Format("{0} ADDITIONAL INFORMATION {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
                reportBody &= String.Format("{0}{1}", additionalInfo, vbCrLf)
            End If

            reportBody &= String.Format("{0} APPFRAMEWORK INFORMATION {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
            reportBody &= String.Format("{0}{1}", MantisDetails_AppFramework(), vbCrLf)

            reportBody &= String.Format("{0} SYSTEM INFORMATION {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
            reportBody &= String.Format("{0}{1}", MantisDetails_System(), vbCrLf)

            reportBody &= String.Format("{0} ENVIRONMENT {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
            reportBody &= String.Format("{0}{1}", MantisDetails_Environment(), vbCrLf)

            ' The comment is tested before and after escaping. The USER COMMENTS section is added
            ' only if the escaped text is still not empty.
            If userComment.IsNotEmpty Then

                userComment = userComment.ToEscapedMarkdown
                If userComment.IsNotEmpty Then
                    reportBody &= String.Format("{0} USER COMMENTS {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
                    ' Every line is prefixed with a quote marker, which turns the comment into a
                    ' Markdown block quote. StripMarkdownTags then removes link syntax from it.
                    ' The two line breaks close the quote block.
                    reportBody &= String.Format("{0}{1}{2}", StripMarkdownTags(userComment.PrefixEachLine("> ")), vbCrLf, vbCrLf)
                End If

            End If

            ' The LOG heading is always written, and its body states which case applies. Entries
            ' appear only when the user opted in, logging is enabled and the log holds entries.
            reportBody &= String.Format("{0} APPFRAMEWORK LOG {1}{2}", REPORT_HEADING, REPORT_HEADING, vbCrLf)
            If includeLog Then
                If Parent.Settings.Logging.EnableLogging Then
                    If Parent.Logging.Entries.IsNotEmpty Then
                        reportBody &= String.Format("{0}", MantisDetails_AppFrameworkLog())
                    Else
                        reportBody &= "* _User chose to include log and logging is enabled, but the log is empty._"
                    End If
                Else
                    reportBody &= "* _User chose to include log but logging isn't enabled._"
                End If
            Else
                ' Even when the log is withheld, its size is reported. The N0 format adds group
                ' separators, so 1234 entries shows as 1,234 in an English culture.
                reportBody &= String.Format("* _User chose not to include log._{0}  `withheld: {1} entries`", vbCrLf, Parent.Logging.Entries.Count.ToString("N0"))
            End If

            ' create an issue
            Dim createdIssue As Issue = Nothing
            Try
                ' The issue title is built from the outermost exception's message only. Any
                ' failure while submitting becomes an error tuple that carries the exception
                ' message.
                createdIssue = client.CreateIssue(String.Format("`Exception`: {0}", Core.AppException.Message), reportBody, projectInfo, 1)
            Catch ex As Exception
                Return (False, Nothing, String.Format("Error submitting report: {0}", ex.Message))
            End Try


            ' A Nothing result with no exception still counts as a failed submission.
            If createdIssue Is Nothing Then Return (False, Nothing, "Couldn't seem to submit the report.")

            ' The report link is built from the submission URL and the Id the server assigned to
            ' the created issue.
            Return (True, String.Format("{0}/view.php?id={1}", Parent.Exceptions.SubmissionUrl.TrimEnd("/"c), createdIssue.Id.ToString()), Nothing)


        End Function

        ''' <summary>
        ''' Walks the exception chain from outer to inner through InnerException and writes one
        ''' block per exception: message, source, target site, data if any, and stack trace. The
        ''' title uses an empty index for the outermost exception, so it reads EXCEPTION with two
        ''' spaces before the closing heading marks. Inner exceptions read EXCEPTION 1, EXCEPTION 2
        ''' and so on.
        ''' </summary>
        Private Shared Function MantisDetails_Exceptions(ex As Exception) As String


            ' 16384 is only the starting capacity. The builder grows as long stack traces are
            ' added.
            Dim sb As New Text.StringBuilder(16384)

            ' The extra EXCEPTIONS heading appears only when the chain has more than one
            ' exception. A single exception gets just its own block.
            Dim hasMoreExceptions As Boolean = (ex.InnerException IsNot Nothing)
            Dim exceptionIndex As Integer = 0

            If hasMoreExceptions Then sb.AppendLine("### EXCEPTIONS ###")

            While ex IsNot Nothing

                sb.Append(REPORT_HEADING)
                sb.Append(String.Format(" EXCEPTION {0} ", If(exceptionIndex > 0, exceptionIndex.ToString, String.Empty)))
                sb.AppendLine(REPORT_HEADING)

                sb.AppendLine("##### MESSAGE #####")
                sb.Append("* ")
                sb.AppendLine(ex.Message.ToEscapedMarkdown)
                sb.AppendLine()

                sb.AppendLine("##### SOURCE #####")
                sb.Append("* ")
                sb.AppendLine(ex.Source.ToEscapedMarkdown)
                sb.AppendLine()

                sb.AppendLine("##### TARGET SITE #####")
                If ex.TargetSite IsNot Nothing Then
                    sb.Append("* **Name**: ")
                    sb.AppendLine(ex.TargetSite.Name.ToEscapedMarkdown)
                    sb.Append("* **MemberType**: ")
                    sb.AppendLine(ex.TargetSite.MemberType.ToString.ToEscapedMarkdown)
                    sb.Append("* **Module**: ")
                    sb.AppendLine(ex.TargetSite.Module.Name.ToEscapedMarkdown)
                End If
                sb.AppendLine()

                ' Enumeration and the values' ToString calls sit inside the Try. A failure stops
                ' the DATA list with one error line, and the entries already written stay. Each
                ' entry shows the length of the raw value before escaping, so a value abc shows a
                ' length of 3.
                If ex.Data.IsNotEmpty Then

                    sb.AppendLine("##### DATA #####")
                    Try
                        For Each de As DictionaryEntry In ex.Data
                            sb.Append("* `")
                            sb.Append(de.Key.ToString.ToEscapedMarkdown)
                            sb.Append("` = ")
                            sb.Append("[")
                            sb.Append(de.Value.ToString.Length.ToString)
                            sb.Append("]")
                            sb.Append(" '`")
                            sb.Append(de.Value.ToString.ToEscapedMarkdown)
                            sb.AppendLine("`'")
                        Next
                    Catch ex2 As Exception
                        sb.AppendLine(String.Format("* `error getting Exception.Data: ` {0}", ex2.Message))
                    End Try

                    sb.AppendLine()

                End If

                sb.AppendLine("##### STACKTRACE #####")
                ' After escaping, every stack-trace line gets a bullet prefix, so each frame is
                ' its own list item. If StackTrace is Nothing, the heading stays with nothing
                ' under it.
                If ex.StackTrace IsNot Nothing Then sb.AppendLine(ex.StackTrace.ToEscapedMarkdown.PrefixEachLine("* "))


                ' Moving to the inner exception ends the loop once the chain runs out.
                ex = ex.InnerException
                exceptionIndex += 1

            End While

            Return sb.ToString

        End Function

        ''' <summary>
        ''' Builds the application section as Markdown bullets: version, build date, uptime, command
        ''' line, open forms and loaded assemblies. If the assembly list cannot be read, the method
        ''' returns early after an error line, which loses nothing because that list comes last.
        ''' </summary>
        Private Shared Function MantisDetails_Application() As String

            Dim sb As New Text.StringBuilder(8192)

            ' version
            sb.Append("* **Version**: ")
            sb.AppendLine(Parent.Settings.About.Version)

            ' build date
            If Parent.Settings.About.ReleaseDate.Year > 1 Then
                ' Reached only when the year is greater than 1. A DateTime left at its default has
                ' year 1, so an unset release date prints no line.
                sb.Append("* **Build Date**: ")
                sb.AppendLine(Parent.Settings.About.ReleaseDate.ToReadableDate)
            End If

            ' running time
            sb.Append("* **Uptime**: ")
            ' Days, hours and minutes appear only when above zero. Example: 1 h 0 min 5 s gives "1
            ' hour(s), 5 seconds". A total uptime under one second prints "- immediate crash -" in
            ' place of seconds.
            sb.AppendLine(
                If(AppRunningTime.Days > 0, AppRunningTime.Days.ToString("0") & " day(s), ", "") &
    If(AppRunningTime.Hours > 0, AppRunningTime.Hours.ToString("0") & " hour(s), ", "") &
    If(AppRunningTime.Minutes > 0, AppRunningTime.Minutes.ToString("0") & " minutes(s), ", "") &
    If(AppRunningTime.TotalSeconds < 1, "- immediate crash -", AppRunningTime.Seconds.ToString("0") & " seconds"))

            ' build the command line
            Dim args As String = ""
            ' The first element of GetCommandLineArgs is the program path. Each argument is
            ' escaped and followed by a space, and the trailing space is trimmed afterwards.
            For Each Command As String In Environment.GetCommandLineArgs
                args &= String.Format("{0} ", Command.ToEscapedMarkdown)
            Next
            args = args.TrimEnd(" "c)
            sb.Append("* **Command Line**: ")
            sb.AppendLine(args.ToEscapedMarkdown)

            ' open forms
            If Application.OpenForms IsNot Nothing AndAlso Application.OpenForms.Count > 0 Then
                ' Lists the application's forms. For each form, only properties that differ from
                ' the usual values are added: hidden, topmost or a window state other than Normal.
                sb.AppendLine("* **Open Forms**")
                For Each openForm As Form In Application.OpenForms
                    ' The crash report dialog is itself an open form, so it is left out of the
                    ' list.
                    If TypeOf openForm Is Forms.Main Then Continue For
                    sb.Append("  * ")
                    sb.AppendLine(openForm.GetType.FullName)
                    ' Disposed forms are checked first, so properties of a disposed form are never
                    ' read.
                    If openForm.IsDisposed = False Then
                        If openForm.Visible = False Then
                            sb.AppendLine("      * **Visible**: No")
                        End If
                        If openForm.TopMost = True Then
                            sb.AppendLine("      * **TopMost**: Yes")
                        End If
                        If openForm.WindowState <> FormWindowState.Normal Then
                            sb.Append("      * **State**: ")
                            sb.AppendLine(openForm.WindowState.ToString)
                        End If
                    Else
                        sb.AppendLine("    * **IsDisposed**: Yes")
                    End If
                Next
            End If

            ' get a list of loaded assemblies
            sb.AppendLine("* **Loaded Assemblies**")
            Dim loadedAssemblies As ObjectModel.ReadOnlyCollection(Of System.Reflection.Assembly) = Nothing
            ' If the assemblies cannot be read, an error line is written and the section ends
            ' there.
            Try
                loadedAssemblies = My.Application.Info.LoadedAssemblies
            Catch ex As Exception
                sb.Append("  * Error getting loaded assemblies: `")
                sb.Append(ex.Message)
                sb.AppendLine("`")
                Return sb.ToString
            End Try

            Dim pr As String()

            For Each asm In loadedAssemblies
                sb.Append("  * ")

                ' get this assembly's full name, split by commas
                pr = asm.FullName.Split(CChar(","))

                ' make sure there's at least a couple of items
                If pr Is Nothing OrElse pr.Length < 2 Then
                    ' A name with fewer than two comma-separated parts is printed exactly as it
                    ' stands.
                    sb.AppendLine(asm.FullName)
                    Continue For
                End If

                ' add the assembly name enclosed in accent grave
                sb.Append("`")
                sb.Append(pr(0).Trim)
                sb.Append("`, ")

                ' loop through the remaining items
                Dim prext As String = ""
                ' Parts are compared after trimming but appended untrimmed. A part is skipped only
                ' if it is exactly Culture=neutral or PublicKeyToken=null, so a real culture or
                ' key token is kept.
                For i As Integer = 1 To pr.Length - 1

                    ' we don't want culture or token data shown
                    If pr(i).Trim = "Culture=neutral" OrElse pr(i).Trim = "PublicKeyToken=null" Then Continue For

                    ' append the item, followed by ", " if necessary
                    prext &= pr(i)
                    ' Skipped parts can leave a trailing separator after the last kept part. The
                    ' EndsWith check that follows removes it.
                    If i <> pr.Length - 1 Then prext &= ", "

                Next

                ' strip ending ", " if necessary, and add the carriage return
                If prext.EndsWith(", ") Then prext = prext.Substring(0, prext.Length - 2)
                ' Finishes the line for this assembly.
                sb.AppendLine(prext)

            Next

            Return sb.ToString

        End Function

        ''' <summary>
        ''' Builds the AppFramework section. The version, launch count and total duration are always
        ''' written. State, portable mode, systray, theming, languages, ports and startup errors are
        ''' written only when they differ from normal. The list view version in
        ''' AddDetails_AppFramework shows every item.
        ''' </summary>
        Private Shared Function MantisDetails_AppFramework() As String

            Dim sb As New Text.StringBuilder(4096)

            ' version
            Dim v As Version = Nothing
            sb.Append("* **Version**: ")
            Try
                ' GetExecutingAssembly returns the assembly that contains this code, so this is
                ' the framework's version, not the host application's.
                v = Reflection.Assembly.GetExecutingAssembly.GetName.Version
                If v IsNot Nothing Then
                    sb.AppendLine(v.TrimZeroesToString)
                Else
                    sb.AppendLine("_No version was returned._ ")
                End If
            Catch ex As Exception
                sb.Append("_Error getting version:_ ")
                sb.AppendLine(ex.Message)
            End Try

            ' state (if not running)
            If Parent.State <> App.States.Running Then
                ' Written only when the state is something other than Running.
                sb.Append("* **State**: ")
                sb.AppendLine(Parent.State.ToString)
            End If

            ' portable mode
            If Parent.IsPortable Then
                sb.AppendLine("* **PortableMode**: Yes")
            End If

            ' systray
            If Parent.Systray.Enabled = True Then
                sb.AppendLine("* **Systray**: Yes")
            End If

            ' theming/languages
            If Parent.Settings.Application.EnableTheming Then
                sb.AppendLine("* **Theming**: Yes")
            End If
            If Parent.Settings.Application.EnableLanguages Then
                sb.AppendLine("* **Languages**: Yes")
            End If

            ' port mode
            If Parent.Ports.Mode <> Ports.Modes.Disabled Then
                sb.Append("* **Ports**: ")
                sb.AppendLine(Parent.Ports.Mode.ToString())
            End If

            ' startup errors
            If Parent.Logging.HasStartupErrors Then
                sb.AppendLine("* **HasStartupErrors**: Yes")
            End If

            ' launch count
            sb.Append("* **LaunchCount**: ")
            ' N0 formats the launch count with group separators.
            sb.AppendLine(Parent.Statistics.LaunchCount.ToString("N0"))

            ' total duration
            sb.Append("* **TotalDuration**: ")
            sb.AppendLine(Parent.Statistics.TotalDuration.ToString)

            Return sb.ToString

        End Function

        ''' <summary>
        ''' Writes each log entry as a bullet: the time in bold, the category, the level in a code
        ''' span, then the text. The first space of the time text becomes " at ", which separates
        ''' the date and time parts in common culture formats. An entry with empty text still gets
        ''' an empty bullet, so the list keeps one line per entry.
        ''' </summary>
        Private Shared Function MantisDetails_AppFrameworkLog() As String

            Dim sb As New Text.StringBuilder(16384)

            For Each ae As Logging.Entry In Parent.Logging.Entries
                If ae.Text.IsNotEmpty Then
                    sb.Append("* [**")
                    sb.Append(ae.Time.ToString().ReplaceFirst(" ", " at "))
                    sb.Append("**] ")
                    sb.Append(ae.Category.ToEscapedMarkdown())
                    sb.Append(" `")
                    sb.Append(ae.Level.ToString())
                    sb.Append("` ")
                    sb.AppendLine(ae.Text.ToEscapedMarkdown())
                Else
                    sb.AppendLine("* ")
                End If
            Next

            Return sb.ToString

        End Function

        Private Shared Function MantisDetails_AdditionalInformation() As String

            ' An empty string tells the caller to leave out the ADDITIONAL INFORMATION heading.
            If Parent.Exceptions.AdditionalData.Data.Count = 0 Then Return ""

            Dim sb As New Text.StringBuilder(8192)

            ' Uses the same name, length and value layout as Exception.Data. The length is taken
            ' from the raw value before escaping, so a value ab shows a length of 2.
            For i As Integer = 0 To Parent.Exceptions.AdditionalData.Data.Count - 1
                Dim adi = Parent.Exceptions.AdditionalData.Data(i)
                sb.Append("* `")
                sb.Append(adi.Name.ToEscapedMarkdown)
                sb.Append("` = ")
                sb.Append("[")
                sb.Append(adi.Value.Length.ToString)
                sb.Append("]")
                sb.Append(" '`")
                sb.Append(adi.Value.ToEscapedMarkdown)
                sb.AppendLine("`'")
            Next

            Return sb.ToString

        End Function

        Private Shared Function MantisDetails_System() As String

            Dim sb As New Text.StringBuilder(8192)

            ' try and get a SHA hash of our free Computer ID
            Dim cID As String = ""
            ' The machine ID is a SHA-1 hash of the computer name, so the report carries a hash
            ' rather than the name itself. An empty name or any exception gives "- unknown -".
            Try
                cID = My.Computer.Name
                cID = If(cID.IsNotEmpty, Cryptography.Hashing.Sha1HashString(cID), "- unknown -")
            Catch ex As Exception
                cID = "- unknown -"
            End Try
            sb.Append("* **ID**: ")
            sb.AppendLine(cID)

            ' is admin
            If (Utility.Security.IsAdministrator().IsAdmin) Then sb.AppendLine("* **Is Admin**: Yes")

            ' OS
            sb.Append("* **Operating System:** ")
            ' Combines the OS name, its version, its platform and the bitness of the operating
            ' system in one line.
            sb.AppendLine(My.Computer.Info.OSFullName.Trim() + " (" + My.Computer.Info.OSVersion + "; " + My.Computer.Info.OSPlatform + (If(Environment.Is64BitOperatingSystem, "; x64)", "; x86)")))

            ' memory
            sb.Append("* **Physical Memory:** ")
            ' The ComputerInfo memory values are unsigned, so they are converted with CLng. Two
            ' integer divisions by 1024 turn bytes into whole MB, truncating the rest: 8589934592
            ' bytes becomes 8,192 MB.
            sb.AppendLine((CLng(My.Computer.Info.AvailablePhysicalMemory) \ 1024 \ 1024).ToString("N0") + " MB free of " + (CLng(My.Computer.Info.TotalPhysicalMemory) \ 1024 \ 1024).ToString("N0") + " MB")
            sb.Append("* **Virtual Memory:** ")
            sb.AppendLine((CLng(My.Computer.Info.AvailableVirtualMemory) \ 1024 \ 1024).ToString("N0") + " MB free of " + (CLng(My.Computer.Info.TotalVirtualMemory) \ 1024 \ 1024).ToString("N0") + " MB")
            sb.Append("* **Working Set:** ")
            ' WorkingSet is already a Long and uses the same division into MB.
            sb.AppendLine((Environment.WorkingSet \ 1024 \ 1024).ToString("N0") & " MB")

            ' cpu count
            sb.Append("* **CPUs:** ")
            ' Reports the logical processor count that the runtime sees.
            sb.AppendLine(Environment.ProcessorCount.ToString)

            ' network
            If My.Computer.Network.IsAvailable = False Then
                ' Written only when no network is available. The normal case adds no line.
                sb.AppendLine("* **Network Available:** No")
            End If

            ' boot mode
            If SystemInformation.BootMode <> BootMode.Normal Then
                ' Written only for a non-Normal boot, that is, one of the fail-safe modes.
                sb.Append("* **Boot Mode:** ")
                sb.AppendLine(SystemInformation.BootMode.ToString)
            End If

            ' battery information
            ' Mono does not implement PowerStatus; the battery line is then left out.
            Try
                ' Machines that report no system battery get no battery line.
                If SystemInformation.PowerStatus.BatteryChargeStatus <> BatteryChargeStatus.NoSystemBattery Then
                    sb.Append("* **Battery Status:** ")
                    sb.Append(SystemInformation.PowerStatus.BatteryChargeStatus.ToString)
                    sb.Append(" at `")
                    sb.Append(SystemInformation.PowerStatus.BatteryLifePercent.ToString)
                    sb.AppendLine("%`")
                End If
            Catch ex As NotImplementedException
            End Try

            ' screen orientation
            If SystemInformation.ScreenOrientation <> ScreenOrientation.Angle0 Then
                ' Written only when the screen is rotated from the default angle.
                sb.Append("* **Screen Orientation:** ")
                sb.AppendLine(SystemInformation.ScreenOrientation.ToString)
            End If

            ' show sounds (probably for deaf users)
            If SystemInformation.ShowSounds = True Then sb.AppendLine("* **Show Sounds:** Yes")

            ' terminal server session
            If SystemInformation.TerminalServerSession = True Then sb.AppendLine("* **Terminal Server Session:** Yes")

            Return sb.ToString

        End Function

        Private Shared Function MantisDetails_Environment() As String

            Dim sb As New Text.StringBuilder(8192)

            ' Displays
            Dim displays As String = ""
            ' Each screen is written as width x height x bits per pixel, then the working area in
            ' parentheses, with an asterisk after the primary screen. Two screens might give
            ' 1920x1080x32 (1920x1040)* and 1280x1024x32 (1280x1024), joined by a comma.
            For Each scr As Screen In Screen.AllScreens
                displays &= String.Format("{0}x{1}x{2} ({3}x{4}{5}", scr.Bounds.Width.ToString,
                     scr.Bounds.Height.ToString, scr.BitsPerPixel.ToString,
                     scr.WorkingArea.Width.ToString, scr.WorkingArea.Height.ToString,
                     If(scr.Primary = True, ")*, ", "), ")
                     )
            Next
            ' Removes the separator left after the last screen.
            If displays.EndsWith(", ") Then displays = displays.Substring(0, displays.Length - 2)

            ' .net frameworks
            Dim dnFrameworks As String
            Try
                ' True keeps the comma-and-space separators. An exception here becomes an inline
                ' error text, so the rest of the section is still written.
                dnFrameworks = GetDotNetFrameworks(True)
            Catch ex As Exception
                dnFrameworks = String.Format("Error: {0}", ex.Message)
            End Try

            ' The displays and frameworks are gathered first and written afterwards, in the same
            ' order as the list view's Environment group.
            sb.Append("* **Displays:** ")
            sb.AppendLine(displays)

            sb.Append("* **.NET Frameworks:** ")
            sb.AppendLine(dnFrameworks)

            sb.Append("* **.NET Version:** ")
            sb.AppendLine(Environment.Version.ToString)

            sb.Append("* **Culture:** ")
            sb.AppendLine(String.Format("{0} ({1})", My.Computer.Info.InstalledUICulture.Name, My.Computer.Info.InstalledUICulture.EnglishName))

            sb.Append("* **Input Language:** ")
            sb.AppendLine(String.Format("{0} ({1})", System.Windows.Forms.Application.CurrentCulture.Name, System.Windows.Forms.Application.CurrentInputLanguage.LayoutName))

            sb.Append("* **VisualStyles:** ")
            sb.AppendLine(System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsSupported.ToEnabledDisabled)

            Return sb.ToString

        End Function

#End Region


        Private Shared Function StripMarkdownTags(text As String) As String

            text = text.Replace("HTTP:", "")
            text = text.Replace("HTTPS:", "")
            text = text.Replace("http:", "")
            text = text.Replace("https:", "")
            text = text.Replace("mailto:", "")
            text = text.Replace("ftp:", "")
            text = text.Replace("gopher:", "")

            text = text.Replace("<php>", "")
            text = text.Replace("</php>", "")
            text = text.Replace("<script", "")
            text = text.Replace("</script>", "")

            ' This runs before the single brackets are removed, so a link's text and target are
            ' merged instead of leaving a bare opening parenthesis after the text.
            text = text.Replace("](", "")

            text = text.Replace("[", "")
            text = text.Replace("]", "")

            text = text.Replace("{{", "")
            text = text.Replace("}}", "")

            text = text.Replace("%20", "")

            Return text

        End Function

#End Region

#Region " Informational Methods "

        ''' <summary>
        ''' Clears the list and fills it in this group order: exceptions, additional data,
        ''' AppFramework, application, system, environment. BeginUpdate and EndUpdate stop the list
        ''' from redrawing while the many rows are added.
        ''' </summary>
        Friend Shared Sub BuildReport(lvw As ListView)

            With lvw
                .BeginUpdate()
                .Items.Clear()

                AddDetails_Exception(lvw, AppException)
                AddDetails_AdditionalData(lvw)
                AddDetails_AppFramework(lvw)
                AddDetails_Application(lvw)
                AddDetails_System(lvw)
                AddDetails_Environment(lvw)

                .EndUpdate()
                .SetGroupState(ListView.ListViewGroupState.Collapsible)
            End With

        End Sub

        ''' <summary>
        ''' Adds one row: the name in the first column, the value as a sub-item, and the ReportItems
        ''' value in Tag. GetOrCreateGroup finds the group by header text, so rows given the same
        ''' group string share one group.
        ''' </summary>
        Private Shared Sub BuildReport_AddItem(lvw As ListView, group As String, name As String, value As String, reportItemType As ReportItems, Optional imageKey As String = "")

            Dim g As ListViewGroup = lvw.GetOrCreateGroup(group)
            Dim lvi As New ListViewItem(name) With {.Group = g, .Tag = reportItemType}
            lvi.SubItems.Add(value)
            ' Callers pass an image key only for the first row of a group, so only that row shows
            ' an icon.
            If imageKey.IsNotEmpty Then lvi.ImageKey = imageKey
            lvw.Items.Add(lvi)

        End Sub

        Private Shared Sub AddDetails_AdditionalData(lvw As ListView)

            For i As Integer = 0 To Parent.Exceptions.AdditionalData.Data.Count - 1
                Dim adi = Parent.Exceptions.AdditionalData.Data(i)
                ' Only the first row gets the AdditionalData icon. The rows keep the order of the
                ' Data list.
                BuildReport_AddItem(lvw, "Additional Data", adi.Name, adi.Value, ReportItems.AdditionalData, If(i = 0, "AdditionalData", Nothing))
            Next

        End Sub

        ''' <summary>
        ''' Each exception in the chain becomes its own group, named Exception, Exception 1,
        ''' Exception 2 and so on, matching the headings in the Markdown report.
        ''' </summary>
        Private Shared Sub AddDetails_Exception(lvw As ListView, ex As Exception)

            Dim exceptionIndex As Integer = 0

            ' The helper returns the inner exception, and the loop runs until it returns Nothing.
            Dim tmpEx As Exception = AddDetails_InnerException(lvw, ex, exceptionIndex)
            While tmpEx IsNot Nothing
                exceptionIndex += 1
                tmpEx = AddDetails_InnerException(lvw, tmpEx, exceptionIndex)
            End While

        End Sub

        Private Shared Function AddDetails_InnerException(lvw As ListView, ex As Exception, exceptionIndex As Integer) As Exception

            ' Index 0 gives the plain group name Exception. Deeper levels add their index.
            Dim g As String = If(exceptionIndex > 0, String.Format("Exception {0}", exceptionIndex.ToString), "Exception")

            ' message
            BuildReport_AddItem(lvw, g, "Error", ex.Message, ReportItems.Exception_Error, "Exception")

            ' stack trace
            BuildReport_AddItem(lvw, g, "Stack Trace", ex.StackTrace, ReportItems.Exception_StackTrace)

            ' source
            BuildReport_AddItem(lvw, g, "Source", ex.Source, ReportItems.Exception_Source)


            ' return the inner exception
            Return ex.InnerException

        End Function

        ''' <summary>
        ''' Adds the application rows. Unlike the Markdown version, it includes a Name row, does not
        ''' escape the command line, and lists every open form, including the report dialog, as one
        ''' comma-separated row.
        ''' </summary>
        Private Shared Sub AddDetails_Application(lvw As ListView)

            ' name
            BuildReport_AddItem(lvw, "Application", "Name", Parent.Settings.Application.Name, ReportItems.Application_Name, "Application")

            ' version
            BuildReport_AddItem(lvw, "Application", "Version", Parent.Settings.About.Version, ReportItems.Application_Version)

            ' build date
            If Parent.Settings.About.ReleaseDate.Year > 1 Then
                ' Uses the same year-greater-than-1 test as the Markdown version, so an unset
                ' release date adds no row.
                BuildReport_AddItem(lvw, "Application", "Build Date", Parent.Settings.About.ReleaseDate.ToReadableDate, ReportItems.Application_BuildDate)
            End If

            ' running time
            BuildReport_AddItem(lvw, "Application", "Up Time",
                If(AppRunningTime.Days > 0, AppRunningTime.Days.ToString("0") & " day(s), ", "") &
    If(AppRunningTime.Hours > 0, AppRunningTime.Hours.ToString("0") & " hour(s), ", "") &
    If(AppRunningTime.Minutes > 0, AppRunningTime.Minutes.ToString("0") & " minutes(s), ", "") &
    If(AppRunningTime.TotalSeconds < 1, "- immediate crash -", AppRunningTime.Seconds.ToString("0") & " seconds"),
                ReportItems.Application_Uptime)

            ' build the command line
            Dim args As String = ""
            ' Arguments are joined with single spaces, and the last space is trimmed.
            For Each Command As String In Environment.GetCommandLineArgs
                args &= String.Format("{0} ", Command)
            Next
            args = args.TrimEnd(" "c)
            BuildReport_AddItem(lvw, "Application", "Command Line", args, ReportItems.Application_CommandLine)

            ' open forms
            Dim openForms As String = ""
            ' The Open Forms row is added only when at least one form is open.
            If Application.OpenForms IsNot Nothing AndAlso Application.OpenForms.Count > 0 Then
                For Each openForm As Form In Application.OpenForms
                    openForms &= String.Format("{0}, ", openForm.GetType.FullName)
                Next

                ' strip ending ", " if necessary
                If openForms.EndsWith(", ") Then openForms = openForms.Substring(0, openForms.Length - 2)

                BuildReport_AddItem(lvw, "Application", "Open Forms", openForms, ReportItems.Application_OpenForms)

            End If

        End Sub

        ''' <summary>
        ''' Adds every AppFramework item whatever its value, using Yes or No for the flags. The
        ''' Markdown version lists only the values that differ from normal.
        ''' </summary>
        Private Shared Sub AddDetails_AppFramework(lvw As ListView)

            Dim v As Version = Nothing

            ' version
            Try
                ' Reads the same executing-assembly version as the Markdown report. A missing
                ' version and an exception each produce a readable placeholder row, so the group
                ' always has a Version row.
                v = Reflection.Assembly.GetExecutingAssembly.GetName.Version
                If v IsNot Nothing Then
                    BuildReport_AddItem(lvw, "AppFramework", "Version", v.TrimZeroesToString, ReportItems.AppFramework_Version, "AppFramework")
                Else
                    BuildReport_AddItem(lvw, "AppFramework", "Version", "- no version was returned -", ReportItems.AppFramework_Version, "AppFramework")
                End If
            Catch ex As Exception
                BuildReport_AddItem(lvw, "AppFramework", "Version", String.Format("- error getting version: {0} -", ex.Message), ReportItems.AppFramework_Version, "AppFramework")
            End Try

            ' state
            BuildReport_AddItem(lvw, "AppFramework", "State", Parent.State.ToString, ReportItems.AppFramework_State)

            ' systray
            BuildReport_AddItem(lvw, "AppFramework", "Systray", Parent.Systray.Enabled.ToYesNo, ReportItems.AppFramework_Systray)

            ' portable mode
            BuildReport_AddItem(lvw, "AppFramework", "PortableMode", Parent.IsPortable.ToYesNo, ReportItems.AppFramework_PortableMode)

            ' theming / languages
            BuildReport_AddItem(lvw, "AppFramework", "Theming", Parent.Settings.Application.EnableTheming.ToYesNo, ReportItems.AppFramework_Theming)
            ' The theming and language flags come from application settings, not from runtime
            ' state.
            BuildReport_AddItem(lvw, "AppFramework", "Language", Parent.Settings.Application.EnableLanguages.ToYesNo, ReportItems.AppFramework_Languages)

            ' ports
            BuildReport_AddItem(lvw, "AppFramework", "Ports", Parent.Ports.Mode.ToString, ReportItems.AppFramework_Ports)

            ' startup errors
            BuildReport_AddItem(lvw, "AppFramework", "Has Startup Errors", Parent.Logging.HasStartupErrors.ToYesNo, ReportItems.AppFramework_HasStartupErrors)

            ' launch count
            BuildReport_AddItem(lvw, "AppFramework", "LaunchCount", Parent.Statistics.LaunchCount.ToString, ReportItems.AppFramework_LaunchCount)

            ' total duration
            BuildReport_AddItem(lvw, "AppFramework", "TotalDuration", Parent.Statistics.TotalDuration.ToString, ReportItems.AppFramework_TotalDuration)

        End Sub

        ''' <summary>
        ''' The computer name is hashed directly here, with no try block. The Markdown version wraps
        ''' the same call with a fallback to "- unknown -".
        ''' </summary>
        Private Shared Sub AddDetails_System(lvw As ListView)

            ' id
            BuildReport_AddItem(lvw, "System Information", "ID", Cryptography.Hashing.Sha1HashString(My.Computer.Name), ReportItems.System_Id, "System")

            ' is admin
            BuildReport_AddItem(lvw, "System Information", "Is Admin", Utility.Security.IsAdministrator().IsAdmin.ToYesNo, ReportItems.System_IsAdmin)

            ' os
            BuildReport_AddItem(lvw, "System Information", "Operating System", My.Computer.Info.OSFullName.Trim() + " (" + My.Computer.Info.OSVersion + "; " + My.Computer.Info.OSPlatform + (If(Environment.Is64BitOperatingSystem, "; x64)", "; x86)")), ReportItems.System_OperatingSystem)

            ' memory
            BuildReport_AddItem(lvw, "System Information", "Physical Memory", (CLng(My.Computer.Info.AvailablePhysicalMemory) \ 1024 \ 1024).ToString("N0") + " MB free of " + (CLng(My.Computer.Info.TotalPhysicalMemory) \ 1024 \ 1024).ToString("N0") + " MB", ReportItems.System_PhysicalMemory)
            ' Memory is converted to whole MB in the same way as in MantisDetails_System.
            BuildReport_AddItem(lvw, "System Information", "Virtual Memory", (CLng(My.Computer.Info.AvailableVirtualMemory) \ 1024 \ 1024).ToString("N0") + " MB free of " + (CLng(My.Computer.Info.TotalVirtualMemory) \ 1024 \ 1024).ToString("N0") + " MB", ReportItems.System_VirtualMemory)


            ' cpu count
            BuildReport_AddItem(lvw, "System Information", "CPUs", Environment.ProcessorCount.ToString, ReportItems.System_Cpus)

            ' network
            If My.Computer.Network.IsAvailable = False Then BuildReport_AddItem(lvw, "System Information", "Network Available", "No", ReportItems.System_NetworkAvailable)

            ' boot mode
            If SystemInformation.BootMode <> BootMode.Normal Then BuildReport_AddItem(lvw, "System Information", "Boot Mode", SystemInformation.BootMode.ToString, ReportItems.System_BootMode)

            ' battery information
            Try
                ' Wrapped the same way as in the Markdown version. A NotImplementedException from
                ' PowerStatus leaves out only the battery row.
                If SystemInformation.PowerStatus.BatteryChargeStatus <> BatteryChargeStatus.NoSystemBattery Then BuildReport_AddItem(lvw, "System Information", "Battery Status", String.Format("{0} at {1}%", SystemInformation.PowerStatus.BatteryChargeStatus.ToString, SystemInformation.PowerStatus.BatteryLifePercent.ToString), ReportItems.System_BatteryStatus)
            Catch ex As NotImplementedException
            End Try

            ' screen orientation
            If SystemInformation.ScreenOrientation <> ScreenOrientation.Angle0 Then BuildReport_AddItem(lvw, "System Information", "Screen Orientation", SystemInformation.ScreenOrientation.ToString, ReportItems.System_ScreenOrientation)

            ' show sounds (probably for deaf users)
            If SystemInformation.ShowSounds = True Then BuildReport_AddItem(lvw, "System Information", "Show Sounds", "Yes", ReportItems.System_ShowSounds)

            ' terminal server session
            If SystemInformation.TerminalServerSession = True Then BuildReport_AddItem(lvw, "System Information", "Terminal Session", "Yes", ReportItems.System_TerminalServerSession)

        End Sub

        ''' <summary>
        ''' Adds the environment rows, with the same display and framework formatting as
        ''' MantisDetails_Environment.
        ''' </summary>
        Private Shared Sub AddDetails_Environment(lvw As ListView)

            ' displays
            Dim displays As String = ""
            ' Builds the same display text as MantisDetails_Environment, with an asterisk marking
            ' the primary screen.
            For Each scr As Screen In Screen.AllScreens
                displays &= String.Format("{0}x{1}x{2} ({3}x{4}{5}", scr.Bounds.Width.ToString,
                     scr.Bounds.Height.ToString, scr.BitsPerPixel.ToString,
                     scr.WorkingArea.Width.ToString, scr.WorkingArea.Height.ToString,
                     If(scr.Primary = True, ")*, ", "), ")
                     )
            Next
            If displays.EndsWith(", ") Then displays = displays.Substring(0, displays.Length - 2)

            ' .net frameworks
            Dim dnFrameworks As String
            Try
                dnFrameworks = GetDotNetFrameworks(True)
            Catch ex As Exception
                dnFrameworks = String.Format("Error: {0}", ex.Message)
            End Try

            ' The first row of the group carries the Environment icon.
            BuildReport_AddItem(lvw, "Environment", "Displays", displays, ReportItems.Environment_Displays, "Environment")
            BuildReport_AddItem(lvw, "Environment", ".NET Frameworks", dnFrameworks, ReportItems.Environment_NetFrameworks)
            BuildReport_AddItem(lvw, "Environment", ".NET Version", Environment.Version.ToString, ReportItems.Environment_NetFrameworkVersion)

            BuildReport_AddItem(lvw, "Environment", "Culture", String.Format("{0} ({1})", My.Computer.Info.InstalledUICulture.Name, My.Computer.Info.InstalledUICulture.EnglishName), ReportItems.Environment_Culture)
            BuildReport_AddItem(lvw, "Environment", "Input Language", String.Format("{0} ({1})", System.Windows.Forms.Application.CurrentCulture.Name, System.Windows.Forms.Application.CurrentInputLanguage.LayoutName), ReportItems.Environment_InputLanguage)

            BuildReport_AddItem(lvw, "Environment", "Visual Styles", System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsSupported.ToYesNo, ReportItems.Environment_VisualStyles)

        End Sub

#End Region

        ''' <summary>
        ''' Lists installed .NET Framework versions from the registry subkey names under the NDP
        ''' key. "v4.0" and "CDF" are skipped. "v4" expands to one entry per child key. Other names
        ''' are cut to four characters, duplicates are dropped and the letter v is removed. For
        ''' example, v2.0.50727, v3.5 and v4 with the children Client and Full give 2.0, 3.5, 4
        ''' Client, 4 Full, and 4.5 is appended if the Client key's Version value starts with 4.5.
        ''' </summary>
        Private Shared Function GetDotNetFrameworks(forDisplay As Boolean) As String

            ' create a list to hold any found versions
            Dim foundVersions As New List(Of String)(16)

            ' open the registry key holding versions
            Dim netKey As Microsoft.Win32.RegistryKey
            Try
                ' If opening the key throws, the result is an empty string, which the callers
                ' display as an empty value.
                netKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP")
            Catch ex As Exception
                Return ""
            End Try
            Dim netVersions As String()
            Try
                ' If the subkeys cannot be listed, the key is closed and an empty string is
                ' returned.
                netVersions = netKey.GetSubKeyNames
            Catch ex As Exception
                If netKey IsNot Nothing Then netKey.Close()
                Return ""
            End Try

            Dim retVersions As String = ""
            If netVersions IsNot Nothing Then
                For Each v As String In netVersions
                    ' Both names are filtered out before any processing, so they never appear in
                    ' the result.
                    If v <> "v4.0" AndAlso v <> "CDF" Then
                        If v = "v4" Then
                            Dim v4Versions As String()
                            Try
                                ' The v4 key is opened only to read its child names, and Using
                                ' closes it. A failure skips the v4 entry without affecting the
                                ' other versions.
                                Using v4Key As Microsoft.Win32.RegistryKey = netKey.OpenSubKey(v)
                                    v4Versions = v4Key.GetSubKeyNames
                                End Using
                            Catch ex As Exception
                                Continue For
                            End Try
                            ' If v4 has no children, v stays "v4". It is then shortened to "4"
                            ' when the v is removed.
                            If v4Versions IsNot Nothing AndAlso v4Versions.Length > 0 Then
                                v = ""
                                For Each v4v As String In v4Versions
                                    v &= String.Format("4 {0}, ", v4v)
                                Next
                                If v.EndsWith(", ") Then v = v.Substring(0, v.Length - 2)
                            End If
                        End If

                        ' Names built from v4 start with 4 and are kept whole. All other names
                        ' longer than four characters are cut, so v2.0.50727 becomes v2.0.
                        If v.Length > 4 AndAlso Not v.StartsWith("4") Then v = v.Substring(0, 4)
                        ' Duplicates are checked after truncation, so two keys that shorten to the
                        ' same four characters appear only once.
                        If Not foundVersions.Contains(v) Then
                            foundVersions.Add(v)
                            ' Each kept entry is added with a trailing separator, which is trimmed
                            ' once at the end.
                            retVersions &= String.Format("{0}, ", v.Replace("v", ""))
                        End If
                    End If
                Next
            End If
            netKey.Close()

            ' open check for 4.5, because I don't want to make things non-Xp-friendly yet.
            Try
                ' A separate lookup for 4.5 on the Client key. Any failure, including a missing
                ' key, is ignored and adds nothing.
                netKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Client")
                Dim netUpdate As Object = netKey.GetValue("Version")
                ' The Version value is treated as a string. Only a value that begins with 4.5 adds
                ' the entry.
                If netUpdate IsNot Nothing AndAlso CStr(netUpdate).StartsWith("4.5") Then
                    retVersions &= "4.5"
                End If
                netKey.Close()
            Catch ex As Exception
            End Try

            ' Removes the separator left after the last version. If 4.5 was appended last, no
            ' separator remains.
            If retVersions.EndsWith(", ") Then retVersions = retVersions.Substring(0, retVersions.Length - 2)

            ' When not for display, the separators become bare semicolons, so the example above
            ' becomes 2.0;3.5;4 Client;4 Full;4.5.
            If forDisplay = False Then retVersions = retVersions.Replace(", ", ";")

            ' return
            Return retVersions

        End Function

    End Class

End Namespace
