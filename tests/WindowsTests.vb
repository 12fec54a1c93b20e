Imports System.IO
Imports System.Reflection
Imports VellaZa.Suite.Metro
Imports XBDS
Imports Xunit

''' <summary>
''' The program's windows and their jobs, each run through the program's own entry point.
''' </summary>
Public Class WindowsTests
    Inherits ProgramTests

    ''' <summary>
    ''' Each test runs one scenario through RunProgram, and the asserts after it run on the tests'
    ''' thread once the program thread has ended. With firstLaunch:=True no Statistics.jso is
    ''' written beforehand, so the program asks its first-launch question.
    ''' </summary>
    <Fact>
    Public Sub StartupMainShowsTheMainWindowAndClosingItSavesSettingsAndTheSessionLog()
        ' Holds each extra window in the order it was found and answered. It lives outside the
        ' scenario because the asserts after RunProgram read it.
        Dim answered As New List(Of Form)

        ' Runs on the program thread once the main window is visible. Any assert failure here is
        ' rethrown by RunProgram after the program has closed.
        RunProgram(Sub(main)
                       Assert.Same(main, Startup.App.MainForm)
                       Assert.Equal("XBox Device Status", main.Text)
                       ' The first launch asks once about the comparison chart; Yes shows it.
                       Using answer As New Timer With {.Interval = 50}
                           AddHandler answer.Tick, Sub()
                                                       ' Each tick answers every newly visible window other
                                                       ' than main. Setting DialogResult on a modal form
                                                       ' closes it, so its ShowDialog returns and the
                                                       ' program can show the next window. The answered
                                                       ' list stops a window that is still closing from
                                                       ' being answered twice.
                                                       For Each window In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot main AndAlso f.Visible AndAlso Not answered.Contains(f)).ToList()
                                                           answered.Add(window)
                                                           window.DialogResult = DialogResult.Yes
                                                       Next
                                                   End Sub
                           answer.Start()
                           ' Waits for two windows: the first-launch question and the chart that
                           ' Yes opens. PumpUntil gives up after 20 seconds, and main then closes
                           ' anyway.
                           PumpUntil(Function() answered.Count = 2)
                       End Using
                   End Sub, firstLaunch:=True)

        ' The question box carries the program's title, which tells it apart from the Editions
        ' chart that follows it.
        Assert.Equal("XBox Device Status", answered(0).Text)
        Assert.IsType(Of Forms.Editions)(answered(1))
        ' These files are written when the scenario closes main. Because XDG_CONFIG_HOME points at
        ' the test folder, they land in configFolder. No Statistics.jso existed beforehand on a
        ' first launch, so finding one shows the program wrote it.
        For Each saved In {"Settings.jso", "System.jso", "Statistics.jso"}
            Assert.True(File.Exists(Path.Combine(configFolder, saved)), saved)
        Next
        ' One run of the program leaves exactly one session log.
        Assert.Single(Directory.GetFiles(Path.Combine(configFolder, "Logs"), "*.log"))
    End Sub

    <Fact>
    Public Sub EachWindowOpensFromTheMenuAndClosesAgainWithItsFreeEditionNotice()
        ' Each menu item is clicked twice: the first click opens its view and the second closes it
        ' again.
        RunProgram(Sub(main)
                       main.ctxMenu_DeviceList.PerformClick()
                       Assert.Equal(337, main.Height)
                       Assert.True(main.labPanel_NoAvailableInFreeEdition.Visible)
                       main.ctxMenu_DeviceList.PerformClick()
                       ' The device list adds 109 pixels to the window: 337 while it is open and
                       ' 228 once it is closed.
                       Assert.Equal(228, main.Height)

                       main.ctxMenu_InputTester.PerformClick()
                       Assert.True(Common.Forms.InputTester.labFreeEditionNotice.Visible)
                       main.ctxMenu_InputTester.PerformClick()
                       ' Closing a window clears its shared Common.Forms field, so Nothing here
                       ' shows the second click really closed it.
                       Assert.Null(Common.Forms.InputTester)

                       main.ctxMenu_DeviceCapabilities.PerformClick()
                       Assert.True(Common.Forms.DeviceCapabilities.graInformation.Visible)
                       main.ctxMenu_DeviceCapabilities.PerformClick()
                       Assert.Null(Common.Forms.DeviceCapabilities)

                       main.ctxMenu_ViewLog.PerformClick()
                       ' The log window is not modal, so it can be checked and closed directly.
                       Assert.True(Startup.App.LoggingForm.Visible)
                       Startup.App.LoggingForm.Close()

                       ' These windows are modal, so PerformClick does not return until they
                       ' close. WhenShown closes each one from its timer.
                       Assert.IsType(Of Forms.Settings)(WhenShown(AddressOf main.ctxMenu_Settings.PerformClick, Sub(w) w.Close()))
                       Assert.IsType(Of Forms.Editions)(WhenShown(AddressOf main.ctxMenu_FreewareEdition.PerformClick, Sub(w) w.Close()))
                       Assert.IsType(Of VellaZa.Suite.Core.AppFramework.Forms.AboutMetroForm)(WhenShown(AddressOf main.ctxMenu_Help_About.PerformClick, Sub(w) w.Close()))
                       ' Backup & Restore stops at its notice in the Free edition.
                       Assert.Equal("Not Available in Free Edition", WhenShown(AddressOf main.ctxMenu_BackupRestore.PerformClick, Sub(w) w.Close()).Text)
                       ' No visible window but main is left, so each window above was really
                       ' closed and not merely left behind.
                       Assert.Empty(Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot main AndAlso f.Visible))
                   End Sub)
    End Sub

    ''' <summary>
    ''' The Finally part always saves Start with Windows as off. That entry lives in the registry,
    ''' outside the deleted test folder, so it would outlast a failed assert.
    ''' </summary>
    <Fact>
    Public Sub SettingsSaveAppliesAndCancelLeavesTheSettingsAsTheyWere()
        RunProgram(Sub(main)
                       Try
                           WhenShown(AddressOf main.ctxMenu_Settings.PerformClick,
                                     Sub(w)
                                         Dim settings = DirectCast(w, Forms.Settings)
                                         ' The panel shows on the window's white, not on black.
                                         Using image As New Bitmap(settings.panelStartup.Width, settings.panelStartup.Height)
                                             ' Renders the panel on its own. The pixel sampled
                                             ' sits 10 pixels in from the right edge, half-way
                                             ' down.
                                             settings.panelStartup.DrawToBitmap(image, New Rectangle(Point.Empty, image.Size))
                                             Assert.Equal(Color.White.ToArgb(), image.GetPixel(image.Width - 10, image.Height \ 2).ToArgb())
                                         End Using
                                         ' Invoke walks up the base types to find the non-public
                                         ' handler. Switching to the Interface panel is what
                                         ' LastSelectedSettingsPanel records on Save.
                                         Invoke(settings.lnkMenu_Interface, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
                                         settings.chkStartup_StartWithWindows.Checked = True
                                         settings.chkInterface_OverrideColourAccent.Checked = True
                                         settings.swaInterface_OverrideColourAccent.SwatchColor = Color.Crimson
                                         settings.cboInterface_BatteryIconStyle.SelectItemByData(Types.SettingsClasses.Gui.IconStyles.Flat, -1)
                                         ' Save closes the window, which lets WhenShown's open
                                         ' call return.
                                         settings.cmdSave.PerformClick()
                                     End Sub)
                           ' With no pad the accent goes to the chosen colour (the ramp ends close to it).
                           MetroBackend.ActiveTheme.FinishAnimation()
                           ' Read only after the colour animation has been finished, so that the
                           ' final ramp value is what gets compared.
                           Dim accent = MetroBackend.ActiveTheme.Colors.Accent
                           ' Alpha must be within 4 of 255, and each of R, G and B within 4 of
                           ' Crimson. For example, Crimson's red of 220 allows any value from 216
                           ' to 224.
                           Assert.All({CInt(accent.A) - 255, CInt(accent.R) - Color.Crimson.R, CInt(accent.G) - Color.Crimson.G, CInt(accent.B) - Color.Crimson.B}, Sub(difference) Assert.InRange(difference, -4, 4))
                           Assert.Equal(Types.SettingsClasses.Gui.IconStyles.Flat, Startup.AppSettings.Gui.IconStyle)
                           Assert.Equal(Types.SettingsClasses.Gui.SettingsPanels.Interface, Startup.AppSettings.Gui.LastSelectedSettingsPanel)
                           ' Flat is written to Settings.jso as the number 1.
                           Assert.Contains("""IconStyle"":1", File.ReadAllText(Path.Combine(configFolder, "Settings.jso")))
                           Assert.True(VellaZa.Suite.Core.Registry.Common.DoesStartWithWindows("XBox Device Status"))

                           ' Reopening the window shows the saved value read back. The changes
                           ' made next are then thrown away by Cancel.
                           WhenShown(AddressOf main.ctxMenu_Settings.PerformClick,
                                     Sub(w)
                                         Dim settings = DirectCast(w, Forms.Settings)
                                         Assert.True(settings.chkStartup_StartWithWindows.Checked)
                                         settings.chkStartup_StartWithWindows.Checked = False
                                         settings.chkInterface_OverrideColourAccent.Checked = False
                                         settings.cmdCancel.PerformClick()
                                     End Sub)
                           ' The accent override is still on, so Cancel did not apply the
                           ' unchecked box.
                           Assert.True(Startup.AppSettings.Gui.OverrideAccentColour)
                           Assert.True(VellaZa.Suite.Core.Registry.Common.DoesStartWithWindows("XBox Device Status"))
                       Finally
                           ' The Run entry lives in the user's registry: Save takes it out again.
                           WhenShown(AddressOf main.ctxMenu_Settings.PerformClick,
                                     Sub(w)
                                         ' Saving with Start with Windows off removes the entry.
                                         ' The check after Try only runs if the scenario got this
                                         ' far without throwing.
                                         DirectCast(w, Forms.Settings).chkStartup_StartWithWindows.Checked = False
                                         DirectCast(w, Forms.Settings).cmdSave.PerformClick()
                                     End Sub)
                       End Try
                       Assert.False(VellaZa.Suite.Core.Registry.Common.DoesStartWithWindows("XBox Device Status"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LogFiltersByLevelAndCategoryShowsEarlierLogsAndClears()
        RunProgram(Sub(main)
                       ' The earlier log is written into the program's own Logs folder before the
                       ' log window opens. It holds a header line and one tab-separated entry.
                       File.WriteAllText(Path.Combine(Startup.App.Locations.Path.Logs, "earlier.log"),
                                         $"time,category,level,text{vbCrLf}{Date.Now}{vbTab}Devices{vbTab}Warning{vbTab}Pad 2 lost{vbCrLf}")
                       Startup.App.Logging.Add("Pad 1 charging", VellaZa.Suite.Core.AppFramework.Logging.Levels.Information, "Devices")
                       Startup.App.Logging.Add("Pad 1 found", VellaZa.Suite.Core.AppFramework.Logging.Levels.Verbose, "Devices")
                       main.ctxMenu_ViewLog.PerformClick()
                       Dim log = Startup.App.LoggingForm
                       ' Re-reads the entry texts from the second column on every call, so each
                       ' assert sees the filter as it stands at that moment.
                       Dim shown = Function() log.lvwEntries.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList()
                       ' Ticks or unticks the first item with this text. The list holds both the
                       ' level names and the category names.
                       Dim check = Sub(text As String, value As Boolean) log.lvwCategories.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text).Checked = value

                       ' Information, Warning and Fatal start checked; Verbose does not.
                       Assert.Contains("Pad 1 charging", shown())
                       Assert.DoesNotContain("Pad 1 found", shown())
                       check("Information", False)
                       Assert.DoesNotContain("Pad 1 charging", shown())
                       ' Once Devices is ticked, both Devices entries show, including the Verbose
                       ' one and the one whose level was just unticked.
                       check("Devices", True)
                       Assert.Contains("Pad 1 found", shown())
                       Assert.Contains("Pad 1 charging", shown())

                       ' Mono opens the chooser ItemHeight high per item: the earlier log must fit in it.
                       Assert.Equal(log.cboDates.GetItemHeight(2), log.cboDates.ItemHeight)
                       ' Choosing the earlier file shows only that file's entries, and clearing is
                       ' disabled while an earlier file is shown.
                       log.cboDates.SelectItemByData(Path.Combine(Startup.App.Locations.Path.Logs, "earlier.log"), -1)
                       Assert.Equal({"Pad 2 lost"}, shown())
                       Assert.False(log.ctxMenu_ClearLog.Enabled)

                       ' The first item is the log of the running session, which is the one Clear
                       ' empties.
                       log.cboDates.SelectFirstItem()
                       log.ctxMenu_ClearLog.PerformClick()
                       Assert.Empty(Startup.App.Logging.Entries)
                       Assert.Empty(shown())
                       log.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub AboutLinksHelpAndEditionsLinksReachTheLauncher()
        ' Collects the captions of the About links in their order, for the assert after the
        ' program ends.
        Dim links As New List(Of String)
        RunProgram(Sub(main)
                       WhenShown(AddressOf main.ctxMenu_Help_About.PerformClick,
                                 Sub(w)
                                     Dim about = DirectCast(w, VellaZa.Suite.Core.AppFramework.Forms.AboutMetroForm)
                                     Assert.Equal("20th November, 2018.", about.labReleased_Value.Text)
                                     ' All seven link labels are clicked through their protected
                                     ' OnClick. Each one should start one launch.
                                     For Each link In {about.lnkLinks1, about.lnkLinks2, about.lnkLinks3, about.lnkLinks4, about.lnkLinks5, about.lnkLinks6, about.lnkLinks7}
                                         links.Add(link.Text)
                                         Invoke(link, "OnClick", EventArgs.Empty)
                                     Next
                                     about.Close()
                                 End Sub)
                       ' Each of these launches one address or file, and Further Information adds
                       ' one more.
                       main.ctxMenu_Help_Website.PerformClick()
                       main.ctxMenu_Help_Changelog.PerformClick()
                       WhenShown(AddressOf main.ctxMenu_FreewareEdition.PerformClick,
                                 Sub(w)
                                     Invoke(DirectCast(w, Forms.Editions).lnkFurtherInformation, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
                                     w.Close()
                                 End Sub)
                   End Sub)

        ' Compared in order, as each caption follows its label.
        Assert.Equal({"XBDS Website", "XBDS Forum", "XBDS Project Tracker", "Author's Website", "Author's Software 1", "Author's Software 2", "Author's Twitter"}, links)
        ' The build ships the changelog beside the program; Help opens it from the program's folder.
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Changelog.txt")))
        ' The path Help hands to the launcher for the changelog.
        Dim changelog = Path.Combine(Application.StartupPath, "Changelog.txt")
        ' Ten launches are expected: seven About links, Website, Changelog and Further
        ' Information. Each call of the xdg-open script appends its first argument as one line.
        PumpUntil(Function() File.Exists(launched) AndAlso File.ReadAllLines(launched).Length = 10)
        ' Each launch is its own xdg-open process, so they may finish in any order.
        Assert.Equal({"http://publisher.example/xbox-device-status",
                      "http://software.author.example/?id=xboxdevicestatus&view=forum",
                      "http://tracker.author.example/view_all_bug_page.php",
                      "http://www.author.example/",
                      "http://publisher.example/",
                      "http://software.author.example/",
                      "https://twitter.com/ExampleAuthor",
                      "http://publisher.example/xbox-device-status",
                      changelog,
                      "http://publisher.example/xbox-device-status/comparisons"}.OrderBy(Function(l) l, StringComparer.Ordinal), File.ReadAllLines(launched).OrderBy(Function(l) l, StringComparer.Ordinal))
    End Sub

    ''' <summary>
    ''' Samples the highlight colour while the flash runs and looks for a strong green among the
    ''' samples.
    ''' </summary>
    <Fact>
    Public Sub EditionsHighlightsTheFreeColumnWithAFlash()
        RunProgram(Sub(main)
                       Dim highlights As New List(Of Color)
                       WhenShown(AddressOf main.ctxMenu_FreewareEdition.PerformClick,
                                 Sub(w)
                                     Dim editions = DirectCast(w, Forms.Editions)
                                     ' Column 0 is the free edition's column.
                                     Assert.Equal(0, editions.gridFeatures.HighlightColumn)
                                     Assert.True(editions.lnkFurtherInformation.Visible)
                                     ' Each pass of PumpUntil records one sample before pumping
                                     ' and sleeping for 10 ms. That makes 41 samples, taken over
                                     ' at least 410 ms of the flash.
                                     PumpUntil(Function()
                                                   highlights.Add(editions.gridFeatures.HighlightColor)
                                                   Return highlights.Count > 40
                                               End Function)
                                     w.Close()
                                 End Sub)
                       ' The ramp samples a gradient, so its green end is near, not exactly, the highlight colour.
                       Assert.Contains(highlights, Function(c) c.G > 240 AndAlso c.R < 30 AndAlso c.A > 30)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MenuButtonHidesTheFirstRunHintForGoodAndThePictureGreysWhenInactive()
        RunProgram(Sub(main)
                       Assert.True(main.picMenuIndicator.Visible)
                       Assert.True(main.tmrHighlightMenu.Enabled)
                       ' The menu button is a private field, so it is read through reflection.
                       Dim menuButton = DirectCast(GetType(Forms.Main).GetField("_menuWindowButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), VellaZa.Suite.Metro.Forms.Controls.WindowButtons.SettingsButton)
                       ' Using the menu hides the hint and stops its timer. HasUsedMenu keeps it
                       ' hidden on later launches.
                       menuButton.PerformClick()
                       Assert.True(main.ctxMenu.Visible)
                       main.ctxMenu.Close()
                       Assert.False(main.picMenuIndicator.Visible)
                       Assert.False(main.tmrHighlightMenu.Enabled)
                       Assert.True(Startup.AppSettings.Startup.HasUsedMenu)

                       ' Deactivating the window greys the battery picture: saturation 0 and
                       ' opacity 0.4. Activating it again restores both to 1.
                       Invoke(main, "OnDeactivate", EventArgs.Empty)
                       Assert.Equal({0F, 0.4F}, {main.picBatteryLevel.ImageSaturation, main.picBatteryLevel.ImageOpacity})
                       Invoke(main, "OnActivated", EventArgs.Empty)
                       Assert.Equal({1.0F, 1.0F}, {main.picBatteryLevel.ImageSaturation, main.picBatteryLevel.ImageOpacity})
                   End Sub)
    End Sub
End Class
