#Region "Namespaces"
Imports System.Windows.Forms
Imports VellaZa.Suite.Controls
Imports VellaZa.Suite.Controls.ExtensionMethods
Imports VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Handlers
Imports VellaZa.Suite.Core.ExtensionMethods
Imports VellaZa.Suite.Core.ExtensionMethodsEmpty
Imports VellaZa.Suite.Metro
Imports VellaZa.Suite.Metro.Forms.Controls
Imports System.ComponentModel
Imports System.Xml.Serialization
#End Region

Namespace AppFramework.ExceptionHandlers.Forms
    <XmlType("VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Forms.Main")>
    Friend Class Main
        Inherits VellaZa.Suite.Metro.Forms.MetroForm

#Region "Properties"

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        Public Enum ExitChoices
            None
            ExitApplication
            TryAndContinue
            RestartApplication
        End Enum

        <EditorBrowsable(EditorBrowsableState.Advanced)>
        <XmlType("VellaZa.Suite.Core.AppFramework.ExceptionHandlers.Forms.Main.Panels")>
        Public Enum Panels
            Introduction
            IntroductionForViewer
            SeeReportDetails
            SubmissionSuccessful
        End Enum

        <Category("")>
        <Description("")>
        <DefaultValue(GetType(ExitChoices), "None")>
        <Browsable(True)>
        Public ReadOnly Property ExitChoice As ExitChoices = ExitChoices.None

        Private reportWebLink As String

#End Region

#Region "Public Methods"
        Public Sub New()
            InitializeComponent()
        End Sub
#End Region

#Region "System.Windows.Forms"
        Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

            Icon = My.Resources.exception32.ToIcon

            ' Add form draggers
            AddFormDragger(
            panelIntroduction,
            panelIntroductionForViewer,
            panelReportDetails,
            panelReportDetails_Description,
            panelSubmitted,
            graIntroduction_SubmittingReport,
            graIntroduction_SubmittingReport_Shadow
        )

            ' Cues
            txtIntroduction_UserComments.SetCueBanner("Optionally include any relevant information...")

            ' Dynamic content
            PopulateDetails()

            MetroBackend.ActiveTheme.AnimateToAccent(Color.Red, 92)

            ctxIntroduction_SeeReportDetails.Renderer = ToolRenderer

            If Handlers.Core.Parent.Exceptions.Handler = ExceptionsSettings.HandlingModes.CaptureWithNoReporting Then
                ShowPanel(Panels.IntroductionForViewer)
            Else
                ShowPanel(Panels.Introduction)
            End If
        End Sub

        Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            If ExitChoice = ExitChoices.None Then
                e.Cancel = True
                cmdIntroductionForViewer_Exit.PerformClick(False)
            Else
                RemoveFormDragger(
                panelIntroduction,
                    panelIntroductionForViewer,
                    panelReportDetails,
                    panelReportDetails_Description,
                    panelSubmitted,
                    graIntroduction_SubmittingReport,
                    graIntroduction_SubmittingReport_Shadow
                )
            End If
        End Sub

#End Region

#Region "Introduction"
        Private Sub cmdIntroduction_SeeReportDetails_Click(sender As Object, e As EventArgs) Handles cmdIntroduction_SeeReportDetails.Click
            ShowPanel(Panels.SeeReportDetails)
        End Sub

        Private Sub cmdSendReport_Click(sender As Object, e As EventArgs) Handles cmdIntroduction_SendReport.Click
            SendReport()
        End Sub

        Private Sub ctxIntroduction_SeeReportDetails_TryAndContinue_Click(sender As Object, e As EventArgs) Handles ctxIntroduction_SeeReportDetails_TryAndContinue.Click
            cmdSubmitted_TryAndContinue.PerformClick(False)
        End Sub

        Private Sub ctxIntroduction_SeeReportDetails_Restart_Click(sender As Object, e As EventArgs) Handles ctxIntroduction_SeeReportDetails_Restart.Click
            cmdSubmitted_RestartApplication.PerformClick(False)
        End Sub

        Private Sub ctxIntroduction_SeeReportDetails_Exit_Click(sender As Object, e As EventArgs) Handles ctxIntroduction_SeeReportDetails_Exit.Click
            cmdSubmitted_ExitApplication.PerformClick(False)
        End Sub

        Private Sub lnkIntroductionForViewer_SeeReportDetails_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIntroductionForViewer_SeeReportDetails.LinkClicked
            ShowPanel(Panels.SeeReportDetails)
        End Sub

#End Region

#Region "Report Details"
        Private Sub lvwReportDetails_Details_DoubleClick(sender As Object, e As MouseEventArgs) Handles lvwReportDetails_Details.DoubleClick
            If lvwReportDetails_Details.SelectedItems.Count = 0 Then
                Return
            End If

            Dim row = lvwReportDetails_Details.SelectedItems(0)

            Handlers.Core.Parent.Message(String.Format("{0}{1}{2}    {3}",
                                  row.Text.ToUpper(), vbCrLf, vbCrLf, row.SubItems(1).Text),
                                  Nothing, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, "\t\")

        End Sub

        Private Sub lnkReportDetails_Description_BackToMenu_Click(sender As Object, e As EventArgs) Handles lnkReportDetails_Description_BackToMenu.Click
            If Handlers.Core.Parent.Exceptions.Handler <> ExceptionsSettings.HandlingModes.CaptureWithNoReporting Then
                ShowPanel(Panels.Introduction)
            Else
                ShowPanel(Panels.IntroductionForViewer)
            End If
        End Sub

        Private Sub lnkReportDetails_Description_CopyToClipboard_Click(sender As Object, e As EventArgs) Handles lnkReportDetails_Description_CopyToClipboard.Click
            CopyToClipboard()
        End Sub

        Private Sub lvwReportDetails_Details_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwReportDetails_Details.SelectedIndexChanged
            If lvwReportDetails_Details.SelectedItems.Count = 0 Then
                SetDescription("Description", "Please select an item from above...")
                Return
            End If

            Dim reportItem = DirectCast(lvwReportDetails_Details.SelectedItems(0).Tag, MantisBT.ReportItems)

            Select Case reportItem
                Case MantisBT.ReportItems.Application_Name
                    SetDescription("Application Name", "The full name of the application that experienced the crash.")
                Case MantisBT.ReportItems.Application_Version
                    SetDescription("Application Version", "The version of {app}. Please ensure you are using the latest version of the software before submitting this error.")
                Case MantisBT.ReportItems.Application_BuildDate
                    SetDescription("Application Build Date", "The date {app} was built.")
                Case MantisBT.ReportItems.Application_Uptime
                    SetDescription("Application Uptime", "The amount of time {app} was running since it was launched until it experienced the crash.")
                Case MantisBT.ReportItems.Application_OpenForms
                    SetDescription("Application Open Forms", "The application windows that were open during the crash, plus any additional properties that were in a non-standard state.")
                Case MantisBT.ReportItems.Application_CommandLine
                    SetDescription("Application Command Line", "The command line parameters that were passed to {app}, if any. First value is the {app} executable.")

                Case MantisBT.ReportItems.Exception_Error
                    SetDescription("Exception Message", "The message that describes the error.")
                Case MantisBT.ReportItems.Exception_StackTrace
                    SetDescription("Exception Stack Trace", "A stack trace of the methods/properties that were entered, with the method/property at the start that the error occurred in.")
                Case MantisBT.ReportItems.Exception_Source
                    SetDescription("Exception Source", "The module or application that the error ocurred in.")

                Case MantisBT.ReportItems.AppFramework_HasStartupErrors
                    SetDescription("Has Startup Errors", "Determines if there were any errors during the startup of {app}.")
                Case MantisBT.ReportItems.AppFramework_Languages
                    SetDescription("Languages", "Determines if {app} has language support enabled.")
                Case MantisBT.ReportItems.AppFramework_LaunchCount
                    SetDescription("Launch Count", "The total number of times {app} has been launched.")
                Case MantisBT.ReportItems.AppFramework_PortableMode
                    SetDescription("Portable Mode", "Indicates whether {app} is running in portable mode.")
                Case MantisBT.ReportItems.AppFramework_Ports
                    SetDescription("Ports", "Determines whether inter-process communications are enabled. This is used for activating an already-runnning instance of {app} if it is launched again.")
                Case MantisBT.ReportItems.AppFramework_State
                    SetDescription("State", "The underlying state of the framework that {app} runs on.")
                Case MantisBT.ReportItems.AppFramework_Systray
                    SetDescription("System Tray", "If {app} has an icon within the system tray.")
                Case MantisBT.ReportItems.AppFramework_Theming
                    SetDescription("Theming", "Determines if {app} has theming support enabled.")
                Case MantisBT.ReportItems.AppFramework_TotalDuration
                    SetDescription("Total Duration", "The total amount of time {app} has been run for, across all sessions.")
                Case MantisBT.ReportItems.AppFramework_Version
                    SetDescription("Version", "The version of the AppFramework that {app} is built upon.")

                Case MantisBT.ReportItems.System_Id
                    SetDescription("System ID", "An identifier for this system. This is used for helping to determine duplicate exception submissions.")
                Case MantisBT.ReportItems.System_IsAdmin
                    SetDescription("Is Administrator", "Determines if the currently logged in user has administrative rights.")
                Case MantisBT.ReportItems.System_OperatingSystem
                    SetDescription("Operating System", "The operating system and version that {app} is running on.")
                Case MantisBT.ReportItems.System_PhysicalMemory
                    SetDescription("Physical Memory", "The amount of physical memory memory installed on the system and the amount of it that is currently in use.")
                Case MantisBT.ReportItems.System_VirtualMemory
                    SetDescription("Virtual Memory", "The amount of virtual memory memory installed on the system and the amount of it that is currently in use.")
                Case MantisBT.ReportItems.System_Cpus
                    SetDescription("CPU Count", "The total number of CPUs and threads in the system.")
                Case MantisBT.ReportItems.System_BootMode
                    SetDescription("Boot Mode", "Indicates the boot mode the system was started in.")
                Case MantisBT.ReportItems.System_BatteryStatus
                    SetDescription("Battery Status", "The battery mode (if any) and its current power level.")
                Case MantisBT.ReportItems.System_ScreenOrientation
                    SetDescription("Screen Orientation", "The orientation of the screen, in degrees.")
                Case MantisBT.ReportItems.System_ShowSounds
                    SetDescription("Show Sounds", "Determines if the user prefers an application presents applicable information in visual form as opposed to a audible form.")
                Case MantisBT.ReportItems.System_TerminalServerSession
                    SetDescription("Termination Server Session", "Determines if the session is associated with a terminal server process.")

                Case MantisBT.ReportItems.Environment_Displays
                    SetDescription("Displays", "The dimensions of each attached display device. The asterisk determines the primary display.")
                Case MantisBT.ReportItems.Environment_NetFrameworks
                    SetDescription("Installed .NET Frameworks", "The detected .NET Frameworks installed on the system.")
                Case MantisBT.ReportItems.Environment_NetFrameworkVersion
                    SetDescription(".NET Version", "This is the version of the .NET Framework that is currently being used by {app}. This may be the base version, and not necessarily the targetted framework version.")
                Case MantisBT.ReportItems.Environment_Culture
                    SetDescription("Culture", "The language and culture that Windows and {app} is running on.")
                Case MantisBT.ReportItems.Environment_InputLanguage
                    SetDescription("Input Language", "The input language that Windows and {app} is running in.")
                Case MantisBT.ReportItems.Environment_VisualStyles
                    SetDescription("Visual Styles", "Indicates whether the system has visual styles enabled.")

                Case MantisBT.ReportItems.AdditionalData
                    SetDescription("Additional Data", "Any additional data that {app} set before it ran the problematic code to help with diagnoses.")

                Case Else
                    SetDescription("Unknown Item", reportItem.ToString())
            End Select
        End Sub

#End Region

#Region "Submitted"
        Private Sub lnkSubmitted_ReportLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSubmitted_ReportLink.LinkClicked
            If reportWebLink.IsEmpty Then

                Handlers.Core.Parent.Message("There doesn't appear to be a valid link to the report. Has it been submitted?",
                                    Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
                Return
            End If

            reportWebLink.LaunchInBrowser(Nothing)
        End Sub

        Private Sub cmdSubmitted_TryAndContinue_Click(sender As Object, e As EventArgs) _
    Handles cmdSubmitted_TryAndContinue.Click, cmdIntroductionForViewer_TryAndContinue.Click
            _ExitChoice = ExitChoices.TryAndContinue
            DialogResult = DialogResult.OK
        End Sub

        Private Sub cmdSubmitted_RestartApplication_Click(sender As Object, e As EventArgs) _
    Handles cmdSubmitted_RestartApplication.Click, cmdIntroductionForViewer_Restart.Click
            _ExitChoice = ExitChoices.RestartApplication
            ' The dialog closes first and the catcher restarts once ShowDialog returns: while this
            ' modal dialog is open the main form is disabled, and Mono does not close a disabled form.
            DialogResult = DialogResult.OK
        End Sub

        Private Sub cmdSubmitted_ExitApplication_Click(sender As Object, e As EventArgs) _
    Handles cmdSubmitted_ExitApplication.Click, cmdIntroductionForViewer_Exit.Click
            _ExitChoice = ExitChoices.ExitApplication
            Try
                Handlers.Core.Parent.Exit()
            Catch ex As Exception
                ' Nothing we can do about it
            End Try
        End Sub
#End Region

        Private Sub ShowPanel(panel As Panels)
            Dim show As Panel = Nothing

            Select Case panel
                Case Panels.Introduction
                    show = panelIntroduction
                    TextDescription = String.Format("    {0} {1}", ChrW(8226), Handlers.Core.AppException.Message)
                Case Panels.IntroductionForViewer
                    show = panelIntroductionForViewer
                    TextDescription = String.Format("    {0} {1}", ChrW(8226), Handlers.Core.AppException.Message)
                Case Panels.SeeReportDetails
                    show = panelReportDetails
                    TextDescription = "Information on what the submitted report will contain is detailed below."
                Case Panels.SubmissionSuccessful
                    show = panelSubmitted
                    TextDescription = "Submission successfully uploaded."
            End Select

            If show Is Nothing Then
                MessageBox.Show(String.Format("The specified panel does not appear to exist: {0}", panel.ToString()),
                                "Active Panel Unknown", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                show.BringToFront()
            End If
        End Sub

        Private Sub PopulateDetails()
            ' Introduction text
            labIntroduction_Description.Text = labIntroduction_Description.Text _
            .Replace("{app}", Handlers.Core.Parent.Settings.Application.Name)

            chkIntroduction_IncludeLog.Text = chkIntroduction_IncludeLog.Text _
                .Replace("{app}", Handlers.Core.Parent.Settings.Application.Name)

            labIntroductionForViewer_Introduction.Text = labIntroductionForViewer_Introduction.Text.Replace("{app}", Handlers.Core.Parent.Settings.Application.Name)
        End Sub

        Private Sub CopyToClipboard()
            Dim sb As New Text.StringBuilder(16384)

            sb.Append("EXCEPTION REPORT at ")
            sb.AppendLine(Date.Now.ToString())

            sb.AppendLine("=".Repeat(80))
            sb.AppendLine()

            For Each group As ListViewGroup In lvwReportDetails_Details.Groups
                sb.AppendLine(group.Name.ToUpper())

                For Each item As ListViewItem In group.Items
                    sb.Append("  ")

                    sb.Append(item.Text.PadRight(25))
                    If group.Name <> "Additional Data" Then
                        sb.AppendLine(item.SubItems(1).Text)
                    Else
                        sb.Append("""")
                        sb.Append(item.SubItems(1).Text)
                        sb.AppendLine("""")
                    End If
                Next

                sb.AppendLine()
            Next

            ' Logs
            sb.AppendLine("APPLICATION LOG")
            sb.Append(Handlers.Core.Parent.Logging.GetAsString(Logging.Levels.Debug, "  "))

            If Not FileSystem.Clipboard.SetText(sb.ToString(), 4) Then
                Handlers.Core.Parent.Message("There was a problem copying the report to the clipboard. It may be locked by an application; trying again a couple of times usually fixes this.",
                                             Nothing, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, "\t\")
            End If
        End Sub

        Private Sub SetDescription(header As String, text As String)
            panelReportDetails_Description.Title = header.Replace("{app}", Handlers.Core.Parent.Settings.Application.Name)
            panelReportDetails_Description.Body = text.Replace("{app}", Handlers.Core.Parent.Settings.Application.Name)
        End Sub

        Private Sub SetBusyState(isBusy As Boolean)
            Busy = isBusy
            CloseBox = Not isBusy

            txtIntroduction_UserComments.Enabled = Not isBusy
            chkIntroduction_IncludeLog.Enabled = Not isBusy
            cmdIntroduction_SeeReportDetails.Enabled = Not isBusy
            cmdIntroduction_SendReport.Enabled = Not isBusy

            graIntroduction_SubmittingReport.Visible = isBusy
            graIntroduction_SubmittingReport_Shadow.Visible = isBusy

            Cursor = If(isBusy, Cursors.WaitCursor, Cursors.Default)
        End Sub

        Private Async Sub SendReport()
            SetBusyState(True)

            Dim reportResult = Await MantisBT.BuildAndSendMantisReport(
                chkIntroduction_IncludeLog.Checked,
                If(txtIntroduction_UserComments.TextLength > 0, txtIntroduction_UserComments.Text, Nothing))

            If Not reportResult.Item1 Then
                SetBusyState(False)
                Dim message = If(reportResult.Item3.IsNotEmpty(),
                                       reportResult.Item3,
                                       String.Format("Couldn't seem to submit the report. Maybe a firewall is blocking {0} from accessing the internet?",
                                                     Handlers.Core.Parent.Settings.Application.Name))
                Handlers.Core.Parent.Message(message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, "\t\")
                Return
            End If

            reportWebLink = reportResult.Item2

            ShowPanel(Panels.SubmissionSuccessful)
            SetBusyState(False)
        End Sub


    End Class
End Namespace
