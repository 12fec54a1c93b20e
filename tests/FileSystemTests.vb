Imports System.IO
Imports VellaZa.Suite.Core.AppFramework.Settings
Imports VellaZa.Suite.Core.AppFramework.Theming
Imports Xunit
Imports FS = VellaZa.Suite.FileSystem.IO
Imports SerializerOptions = VellaZa.Suite.FileSystem.IO.File.Serializer.SerializerOptions

''' <summary>
''' The suite's file library (VellaZa.Suite.FileSystem): settings and theme files, backup archives
''' through Tools/7z.exe, log listings, and failures given as results rather than exceptions.
''' </summary>
Public Class FileSystemTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own empty
    ''' folder, which Dispose removes with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), $"FileSystemTests-{Guid.NewGuid():N}")

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SettingsSavedAsJsonLoadBackEqual()
        ' System.jso and Statistics.jso, written and read as SystemSettingsPartials.vb does.
        ' Properties has no setter, so it only loads into the collection the constructor made.
        Dim system As New SystemSettings()
        system.Properties.Add("Main.Location", "10,20")
        system.Metrics.List.Add(New Metric With {.Name = "Main", .X = 10, .Y = 20, .Width = 640, .Height = 480})
        Dim statistics As New StatisticalSettings() With {.LaunchCount = 3, .LastExited = New Date(2024, 1, 31, 12, 30, 0), .TotalDuration = TimeSpan.FromMinutes(90)}
        statistics.CustomItems.Add("Devices", "2")
        Dim systemFile As String = Path.Combine(folder, "System.jso")
        Dim statisticsFile As String = Path.Combine(folder, "Statistics.jso")

        ' The test takes a Nothing result from SaveJson as a save without error.
        Assert.Null(FS.File.Serializer.SaveJson(system, systemFile, SerializerOptions.None))
        Assert.Null(FS.File.Serializer.SaveJson(statistics, statisticsFile, SerializerOptions.None))
        Dim systemLoaded = FS.File.Serializer.LoadJson(Of SystemSettings)(systemFile, SerializerOptions.None)
        Dim statisticsLoaded = FS.File.Serializer.LoadJson(Of StatisticalSettings)(statisticsFile, SerializerOptions.None)

        ' Item(Of String) reads the property back typed, so the value must come back as a string.
        Assert.Equal("10,20", systemLoaded.Properties.Item(Of String)("Main.Location"))
        Dim metric As Metric = Assert.Single(systemLoaded.Metrics.List)
        ' The metric's X, Y, Width and Height are read through .Value, so they are nullable and
        ' must come back set, not empty.
        Assert.Equal(("Main", 10, 20, 640, 480), (metric.Name, metric.X.Value, metric.Y.Value, metric.Width.Value, metric.Height.Value))
        Assert.Equal((3, New Date(2024, 1, 31, 12, 30, 0), TimeSpan.FromMinutes(90), "2"),
                     (statisticsLoaded.LaunchCount, statisticsLoaded.LastExited.Value, statisticsLoaded.TotalDuration, statisticsLoaded.CustomItems("Devices")))
    End Sub

    <Fact>
    Public Sub ThemeEntriesLoadBackAsTheirOwnKind()
        ' Theme.Apply picks entries by class name, so each must come back as the class it was saved as.
        Dim theme As New Theme() With {.ThemeInfo = New ThemeInfo("Orange", New Version(1, 2))}
        ' Only the background image's size is checked after loading, so a 3 by 2 bitmap is enough
        ' to show that the image goes through the file.
        theme.Controls.Add(New BaseControls.WinForms.Button With {.Name = "cmdOkay", .BackColor = Color.Orange, .BackgroundImage = New Bitmap(3, 2)})
        theme.Controls.Add(New BaseControls.Custom.GradientPanel With {.TitleFont = FontFamily.GenericMonospace.Name, .TitleFontSize = 20, .TitleFontStyle = FontStyle.Italic, .TitleBodyOffset = New Point(3, 4)})
        Dim themeFile As String = Path.Combine(folder, "Orange.jso")

        theme.Save(themeFile)
        Dim loaded = FS.File.Serializer.LoadJson(Of Theme)(themeFile, SerializerOptions.None)

        Assert.Equal(2, loaded.Controls.Count)
        ' Entries load back in the order they were added: index 0 is the button and index 1 is the
        ' panel.
        Dim button = Assert.IsType(Of BaseControls.WinForms.Button)(loaded.Controls(0))
        Assert.Equal(("cmdOkay", Color.Orange, New Size(3, 2)), (button.Name, button.BackColor, button.BackgroundImage.Size))
        ' The panel entry's title settings reach the panel it is applied to.
        Using panel As New VellaZa.Suite.Controls.GradientPanel()
            Assert.IsType(Of BaseControls.Custom.GradientPanel)(loaded.Controls(1)).Apply(panel)
            ' Apply rebuilds the panel's TitleFont from the entry's name, size and style. The
            ' integer size 20 is compared as the Single 20.0F.
            Assert.Equal((FontFamily.GenericMonospace.Name, 20.0F, FontStyle.Italic, New Point(3, 4)), (panel.TitleFont.Name, panel.TitleFont.Size, panel.TitleFont.Style, panel.TitleBodyOffset))
        End Using
        Assert.Equal(("Orange", New Version(1, 2)), (loaded.ThemeInfo.Name, loaded.ThemeInfo.Version))
    End Sub

    <Fact>
    Public Sub BackupArchiveRestoresTheSameFiles()
        ' As Forms/BackupRestore.vb packs the chosen files and App.PerformRestores unpacks them,
        ' through Tools/7z.exe beside the program.
        Dim archiver As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tools", "7z.exe")
        Dim settingsFile As String = Path.Combine(folder, "Settings.jso")
        Dim systemFile As String = Path.Combine(folder, "System.jso")
        File.WriteAllText(settingsFile, "{""Gui"":{""IconStyle"":1}}")
        File.WriteAllText(systemFile, "{}")
        ' The archive is packed with the ArchiverNet type and unpacked below with the SevenZip
        ' type, so one type must read what the other wrote.
        Dim backup As New FS.File.Archive(archiver) With {.Archiver = FS.File.Archive.ArchiveTypes.ArchiverNet, .MultiThreaded = True, .SolidArchive = True, .Filename = Path.Combine(folder, "Backup.afb")}
        backup.Items.Add(settingsFile)
        backup.Items.Add(systemFile)

        Dim result = backup.Compress()
        Assert.True(result.Successful, result.Message)
        Dim restored As String = Path.Combine(folder, "Restored")
        Dim restore As New FS.File.Archive(archiver) With {.Archiver = FS.File.Archive.ArchiveTypes.SevenZip, .MultiThreaded = True, .DecompressionDestination = restored, .Filename = backup.Filename}
        ' Decompress gives only a Boolean; the archiver's output lines are the failure message.
        Assert.True(restore.Decompress(), restore.OutputStandardAsLine)

        ' Comparing bare file names shows that both files land directly in the destination folder,
        ' not under their source folder's path.
        Assert.Equal({"Settings.jso", "System.jso"}, Directory.GetFiles(restored).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name))
        Assert.Equal(File.ReadAllText(settingsFile), File.ReadAllText(Path.Combine(restored, "Settings.jso")))
        Assert.Equal(File.ReadAllText(systemFile), File.ReadAllText(Path.Combine(restored, "System.jso")))
    End Sub

    <Fact>
    Public Sub MissingFilesGiveFailureResults()
        Dim missing As String = Path.Combine(folder, "Missing.jso")

        ' On a first start there is no settings file, and App starts from new settings.
        Assert.Null(FS.File.Serializer.LoadJson(Of SystemSettings)(missing, SerializerOptions.None))
        ' A missing file is not treated as an error: Exists gives False with no message.
        Assert.Equal((False, CStr(Nothing)), FS.File.Exists(missing))
        ' LoadString still returns the default text, with a non-empty error beside it.
        Dim text = FS.File.LoadString(missing, "default")
        Assert.Equal("default", text.Item1)
        Assert.NotNull(text.Item2)
        ' FileSize reports a missing file as -1 together with an error.
        Dim size = FS.File.FileSize(missing)
        Assert.Equal(-1L, size.Item1)
        Assert.NotNull(size.Item2)
        Dim copy = FS.File.Copy(missing, Path.Combine(folder, "Restore.afb"), 1024 * 1024, FS.File.CopyOptions.Overwrite)
        Assert.False(copy.Item1)
        Assert.NotNull(copy.Item2)
        ' Without Tools/7z.exe the archiver path is empty; the restore reports the failure.
        Dim restore As New FS.File.Archive(Nothing) With {.Filename = missing, .DecompressionDestination = folder}
        Assert.False(restore.Decompress())
        Assert.NotEmpty(restore.OutputStandardAsLine)
        ' A missing folder is reported through LastError on the listing, not by an exception.
        Assert.Equal(FS.Directory.FileItems.Errors.DirectoryNotFound, FS.Directory.GetFilesFast(Path.Combine(folder, "Logs"), "*.log", 0L, 1L, -1L).LastError)
    End Sub

    <Fact>
    Public Sub LogListingSortsNewestFirst()
        ' LogSettings.CleanLogFiles keeps the first files after this sort, so they must be the newest.
        For Each day As Integer In {3, 1, 2}
            ' The files are written in the order 3, 1, 2, so creation order matches neither the
            ' name order nor the date order; the sort must use the write time set next.
            Dim log As String = Path.Combine(folder, $"2024-01-0{day}.log")
            File.WriteAllText(log, "")
            File.SetLastWriteTimeUtc(log, New Date(2024, 1, day, 0, 0, 0, DateTimeKind.Utc))
        Next
        ' A log in a subfolder and a file that is not a log must both be left out: the listing
        ' goes one level deep and filters by pattern, so exactly three items remain.
        Directory.CreateDirectory(Path.Combine(folder, "Older"))
        File.WriteAllText(Path.Combine(folder, "Older", "2023-12-31.log"), "")
        File.WriteAllText(Path.Combine(folder, "Settings.jso"), "")

        Dim logs = FS.Directory.GetFilesFast(folder, "*.log", 0L, 1L, -1L)
        ' True sorts descending, so the newest write time comes first.
        logs.Sort(FS.Directory.FileItems.SortModes.DateModified, True)

        ' Item names come back without the .log extension.
        Assert.Equal({"2024-01-03", "2024-01-02", "2024-01-01"}, logs.Items.Select(Function(item) item.Name))
    End Sub

End Class
