' Each test drives the program's own form, Main, on a thread of its own, as a person would; the
' welcome box and the folder dialog are answered with OK by a timer.
Public Class MainTests
    ''' <summary>
    ''' Shared scratch folder under the temp directory, created on first use of the class.
    ''' CreateDirectory returns the existing folder when it is already there, so files from earlier
    ''' runs stay in it. Tests therefore delete the outputs they check for before running a batch.
    ''' </summary>
    Private Shared ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ffmpeggui-tests")).FullName
    ''' <summary>
    ''' Counts modal forms that CloseDialogs has answered. It is shared by every test and only reset
    ''' where a test reads it.
    ''' </summary>
    Private Shared DialogsClosed As Integer

    ''' <summary>
    ''' Runs Body on a new STA thread, which WinForms and the clipboard need, and blocks the caller
    ''' with Join until Body ends. Any exception from Body is caught there and rethrown here on the
    ''' test thread with its original stack trace, so xUnit reports the real assertion.
    ''' </summary>
    Private Shared Sub OnUiThread(ByVal Body As Action)
        Dim Failure As Exception = Nothing
        Dim T As New Threading.Thread(Sub()
                                          ' The timer is created on the UI thread, so its Tick
                                          ' runs only while that thread pumps messages. That
                                          ' happens inside a modal dialog's own loop or in
                                          ' WaitFor's DoEvents, and it checks every 200 ms.
                                          Dim Closer As New Timer With {.Interval = 200}
                                          AddHandler Closer.Tick, AddressOf CloseDialogs
                                          Closer.Start()
                                          Try
                                              Body()
                                          Catch ex As Exception
                                              ' The exception is kept rather than left to escape,
                                              ' because an unhandled exception on a worker thread
                                              ' would end the whole test process.
                                              Failure = ex
                                          End Try
                                          ' Reached whether Body failed or not, since the Catch
                                          ' swallows the exception, so no tick fires after the
                                          ' test body is done.
                                          Closer.Dispose()
                                      End Sub)
        ' The apartment state can only be set before Start.
        T.SetApartmentState(Threading.ApartmentState.STA)
        T.Start()
        T.Join()
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Private Shared Sub CloseDialogs()
        ' ToList takes a snapshot, because clicking the accept button closes the form and changes
        ' OpenForms during the loop. Main is shown with Show and is not modal, so it is skipped.
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList
            If Dialog.Modal Then
                DialogsClosed += 1
                ' The count is raised before the click. Clicking the default button closes the
                ' dialog and returns control from its ShowDialog.
                Dialog.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    ' Shows a new Main, which answers the welcome box, and hands it to Body on the same thread.
    Private Shared Sub WithMain(ByVal Body As Action(Of Main))
        OnUiThread(Sub()
                       Using F As New Main
                           ' Show raises the form's load, and the welcome box opened there is
                           ' closed by the timer before Show returns. The Using block disposes the
                           ' form even when Body throws.
                           F.Show()
                           Body(F)
                       End Using
                   End Sub)
    End Sub

    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        ' Each wait has 60 seconds. A failed Assert here throws on the UI thread, and OnUiThread
        ' rethrows it.
        Dim Deadline As Date = Date.Now.AddSeconds(60)
        While Not Condition()
            Assert.True(Date.Now < Deadline, "timed out")
            ' Pumping lets the form's handlers, its updates and the dialog timer run while the
            ' test thread waits. The 10 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Clicks "Run ffmpeg" and pumps messages until the batch has disabled Run and enabled it again.
    ' The program runs ffmpeg.exe from Application.StartupPath, the test host's folder, so the
    ' stand-in that the build puts beside the tests goes there first.
    Private Shared Sub RunBatch(ByVal F As Main)
        ' Overwrite is True, so a copy left by an earlier test or run does not make File.Copy
        ' fail.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ffmpeg.exe"), Path.Combine(Application.StartupPath, "ffmpeg.exe"), True)
        Dim Toggles As Integer = 0
        ' Run is disabled when the batch starts (count 1) and enabled when it ends (count 2). The
        ' handler is removed afterwards, so a later RunBatch on the same form counts from zero.
        Dim Count As EventHandler = Sub() Toggles += 1
        AddHandler F.Run.EnabledChanged, Count
        F.Run.PerformClick()
        WaitFor(Function() Toggles = 2 AndAlso F.Run.Enabled)
        RemoveHandler F.Run.EnabledChanged, Count
    End Sub

    Private Shared Function Log(ByVal F As Main) As List(Of String)
        ' Returns the second column of each Output row, in list order. That column holds the
        ' message, and the first column is ignored.
        Return F.Output.Items.Cast(Of ListViewItem).Select(Function(Item) Item.SubItems(1).Text).ToList
    End Function

    Private Shared Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        ' Calls a protected On* method of Control through reflection, which fires the event as a
        ' user action would. The name must match exactly one instance method on Control.
        GetType(Control).GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    Private Shared Function MakeClip(ByVal Name As String, Optional ByVal Size As String = "160x120", Optional ByVal Comment As String = "") As String
        Dim Clip As String = Path.Combine(Work, Name)
        ' Makes a 1-second clip with ffmpeg from the PATH: a test pattern at 10 frames per second
        ' plus a sine tone. Size defaults to 160x120, Comment goes into the comment metadata, the
        ' container follows the file extension, and -y overwrites an old file.
        Dim P As Process = Process.Start("ffmpeg", String.Format("-v error -y -f lavfi -i testsrc=size={0}:rate=10 -f lavfi -i sine -t 1 -pix_fmt yuv420p -metadata comment=""{2}"" ""{1}""", Size, Clip, Comment))
        ' Waits so the file is complete before a test uses it. The exit code is not checked.
        P.WaitForExit()
        Return Clip
    End Function

    <Fact>
    Public Sub StartCreatesMainThatWelcomesThenShowsBuiltInPresetsAndDefaults()
        OnUiThread(Sub()
                       Dim Start As New ffmpeggui.My.MyApplication
                       Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                       ' Calls the application's protected OnCreateMainForm and reads its
                       ' MainForm, so the form is built the way the program starts rather than
                       ' with New.
                       Start.GetType.GetMethod("OnCreateMainForm", Flags).Invoke(Start, Nothing)
                       Using F As Main = Start.GetType.GetProperty("MainForm", Flags).GetValue(Start)
                           ' Reset just before Show, so the assertion below counts only dialogs
                           ' opened while the form loads, here exactly one.
                           DialogsClosed = 0
                           F.Show()
                           Assert.Equal(1, DialogsClosed)
                           Assert.Equal(3, F.Preset.Items.Count)
                           Assert.StartsWith("Rockbox 4/3", F.Preset.Items(0))
                           Assert.Equal("mpeg2video - mpg - MPEG-2 video|libmp3lame - mp3 - libmp3lame MP3 (MPEG audio layer 3)|320|240|False|4/3|False",
                                        String.Join("|", F.VideoCodec.Text, F.AudioCodec.Text, F.VWidth.Value, F.VHeight.Value, F.PaddingCheckBox.Checked, F.PaddingFormat.Text, F.AChannelsCheckBox.Checked))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFilesAreAddedAndFoldersAndMissingPathsSkipped()
        Dim Clip As String = Path.Combine(Work, "drop.avi")
        ' An empty file is enough, because the drop only checks that each path exists as a file.
        File.WriteAllText(Clip, "")
        WithMain(Sub(F)
                     ' Three paths: an existing file, a folder and a path that does not exist.
                     ' Only the first should reach the list.
                     Dim Dropped As New DataObject(DataFormats.FileDrop, New String() {Clip, Work, Path.Combine(Work, "missing.avi")})
                     Raise(F.Source, "OnDragDrop", New DragEventArgs(Dropped, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                     Assert.Equal(New Object() {Clip}, F.Source.Items.Cast(Of Object).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub PresetsFileInTheCurrentDirectoryReplacesTheBuiltInPresets()
        Dim Here As String = Directory.GetCurrentDirectory
        Dim Folder As String = Directory.CreateDirectory(Path.Combine(Work, "presets")).FullName
        Dim Lines As String() = {"Phone - mpeg4;500", "Radio - ;;;;;mp2;128;1"}
        File.WriteAllLines(Path.Combine(Folder, "presets.txt"), Lines)
        ' The current directory belongs to the whole process and is read when Main loads. It is
        ' restored in Finally even when the assertion fails.
        Directory.SetCurrentDirectory(Folder)
        Try
            WithMain(Sub(F) Assert.Equal(Lines, F.Preset.Items.Cast(Of String).ToArray))
        Finally
            Directory.SetCurrentDirectory(Here)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteKeyRemovesOnlyTheSelectedSource()
        WithMain(Sub(F)
                     F.Source.Items.AddRange({"a.avi", "b.avi"})
                     ' With nothing selected (SelectedIndex is -1), Delete removes nothing, and
                     ' Back is ignored even with a selection.
                     Raise(F.Source, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                     F.Source.SelectedIndex = 0
                     Raise(F.Source, "OnKeyUp", New KeyEventArgs(Keys.Back))
                     Assert.Equal(2, F.Source.Items.Count)
                     Raise(F.Source, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                     Assert.Equal({"b.avi"}, F.Source.Items.Cast(Of String).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub BrowsePicksTheOutputFolderAndAMissingFolderPutsOutputBesideTheSource()
        Dim Clip As String = MakeClip("folder.avi")
        Dim Chosen As String = Directory.CreateDirectory(Path.Combine(Work, "chosen")).FullName
        File.Delete(Path.Combine(Chosen, "folder.mpg"))
        File.Delete(Path.Combine(Work, "folder.mpg"))
        WithMain(Sub(F)
                     ' Browse opens FolderBrowser modally and the timer accepts it. The preset
                     ' SelectedPath is what ends up in Destination.
                     F.FolderBrowser.SelectedPath = Chosen
                     F.Browse.PerformClick()
                     Assert.Equal(Chosen, F.Destination.Text)
                     F.Source.Items.Add(Clip)
                     RunBatch(F)
                     Assert.True(File.Exists(Path.Combine(Chosen, "folder.mpg")))
                     ' After a batch, Run reads "Close", so this click goes back to the settings
                     ' before the second run.
                     F.Run.PerformClick()
                     ' A folder that does not exist makes the output land beside the source, in
                     ' Work, keeping the source's base name with the codec's extension mpg.
                     F.Destination.Text = Path.Combine(Work, "missing")
                     RunBatch(F)
                     Assert.True(File.Exists(Path.Combine(Work, "folder.mpg")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub PickingAPresetSetsTheSettingsAndTicksOrClearsTheirBoxes()
        WithMain(Sub(F)
                     ' All settings are joined into one string, so a single assertion compares
                     ' them at once.
                     Dim Settings As Func(Of String) = Function() String.Join("|", F.VideoCodec.Text, F.VBitrateCheckBox.Checked, F.VideoBitrate.Value, F.SizeCheckBox.Checked, F.VWidth.Value, F.VHeight.Value,
                                                                              F.PaddingCheckBox.Checked, F.PaddingFormat.Text, F.ACodecCheckBox.Checked, F.AudioCodec.Text, F.ABitrateCheckBox.Checked, F.AudioBitrate.Value, F.AChannelsCheckBox.Checked, F.AudioChannels.Value)
                     ' The three built-in presets take indexes 0 to 2, so these become 3 and 4.
                     ' The fields after " - " are: video codec, video bitrate, width, height,
                     ' padding, audio codec, audio bitrate, channels.
                     F.Preset.Items.AddRange({"Small - h263;300;176;144;16/9;aac;96;1", "Phone - mpeg4;500"})
                     F.Preset.SelectedIndex = 3
                     Assert.Equal("h263 - avi - H.263 / H.263-1996|True|300|True|176|144|True|16/9|True|aac - aac - Advanced Audio Coding|True|96|True|1", Settings())
                     ' "Phone" has only two fields: codec mpeg4 and bitrate 500 are set. The boxes
                     ' of the missing fields are cleared while their values from "Small" remain
                     ' (176, 144, 16/9, aac, 96, 1).
                     F.Preset.SelectedIndex = 4
                     Assert.Equal("mpeg4 - mp4 - MPEG-4 part 2|True|500|False|176|144|False|16/9|False|aac - aac - Advanced Audio Coding|False|96|False|1", Settings())
                 End Sub)
    End Sub

    <Fact>
    Public Sub CheckBoxesEnableTheirFieldsAndChangesShowACustomPreset()
        WithMain(Sub(F)
                     ' Each checkbox is paired with the control it enables. SizeCheckBox appears
                     ' twice, once for width and once for height, and its Text labels a failing
                     ' pair.
                     For Each Pair In {Tuple.Create(F.VBitrateCheckBox, CType(F.VideoBitrate, Control)), Tuple.Create(F.SizeCheckBox, CType(F.VWidth, Control)), Tuple.Create(F.SizeCheckBox, CType(F.VHeight, Control)),
                                       Tuple.Create(F.PaddingCheckBox, CType(F.PaddingFormat, Control)), Tuple.Create(F.ACodecCheckBox, CType(F.AudioCodec, Control)),
                                       Tuple.Create(F.ABitrateCheckBox, CType(F.AudioBitrate, Control)), Tuple.Create(F.AChannelsCheckBox, CType(F.AudioChannels, Control))}
                         Pair.Item1.Checked = False
                         Assert.False(Pair.Item2.Enabled, Pair.Item1.Text)
                         Pair.Item1.Checked = True
                         Assert.True(Pair.Item2.Enabled, Pair.Item1.Text)
                     Next
                     ' The loop left every box ticked, so every field appears. Any change rewrites
                     ' Preset.Text as "Custom Preset - " plus the same semicolon fields, with the
                     ' codec's short name and defaults 720, 320, 240, 4/3, libmp3lame, 192, 2.
                     F.VideoCodec.Text = "mpeg4 - mp4 - MPEG-4 part 2"
                     Assert.Equal("Custom Preset - mpeg4;720;320;240;4/3;libmp3lame;192;2", F.Preset.Text)
                     F.PaddingFormat.Text = "16/9"
                     Assert.Equal("Custom Preset - mpeg4;720;320;240;16/9;libmp3lame;192;2", F.Preset.Text)
                     F.PaddingCheckBox.Checked = False
                     ' Clearing a box empties its field, here the fifth one, and keeps the
                     ' semicolons in place.
                     Assert.Equal("Custom Preset - mpeg4;720;320;240;;libmp3lame;192;2", F.Preset.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RunConvertsEachSourceBesideItAndLogsItsStepsInOrder()
        ' The second clip's file info, with a comment of 300 long lines, is more than a pipe holds.
        Dim Clips As String() = {MakeClip("run1.avi"), MakeClip("run2.avi", , String.Join(vbLf, Enumerable.Repeat(New String("a"c, 250), 300)))}
        ' Deleted first so the size check proves this run wrote the file.
        File.Delete(Path.Combine(Work, "run2.mpg"))
        WithMain(Sub(F)
                     F.Source.Items.AddRange(Clips)
                     RunBatch(F)
                     Assert.True(New FileInfo(Path.Combine(Work, "run2.mpg")).Length > 0)
                     Dim Lines As List(Of String) = Log(F)
                     Assert.Contains(Lines, Function(Line) Line.StartsWith("----- Running ffmpeg : -i """ & Clips(0) & """") AndAlso Line.Contains("-vcodec mpeg2video -b 720k"))
                     Dim Steps As String() = {"----- File Info", "----- End Of File Info", "----- Running ffmpeg", "----- Exited with code 0"}
                     ' Each header is cut at its first colon and trimmed. The four step headers
                     ' must appear once per clip and in order, so twice for two clips.
                     Assert.Equal(Steps.Concat(Steps), Lines.Where(Function(Line) Line.StartsWith("-----")).Select(Function(Line) Line.Split(":"c)(0).Trim))
                     Assert.Equal("Close", F.Run.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableSourceEndsInExitCode1AndASecondRunLogsItsMessages()
        Dim Bad As String = Path.Combine(Work, "bad.avi")
        File.WriteAllText(Bad, "not a video")
        WithMain(Sub(F)
                     F.Source.Items.Add(Bad)
                     RunBatch(F)
                     Dim Lines As List(Of String) = Log(F)
                     ' After a failed exit, the log two lines further on shows a rerun "with
                     ' redirection enabled", and ffmpeg's own messages follow it.
                     Dim Exited As Integer = Lines.IndexOf("----- Exited with code 1")
                     Assert.StartsWith("----- Running with redirection enabled : -i """ & Bad & """", Lines(Exited + 2))
                     Assert.Contains(Lines.Skip(Exited + 3), Function(Line) Line.Contains("Invalid data found"))
                     Assert.Equal("----- Done", Lines.Last)
                 End Sub)
    End Sub

    <Fact>
    Public Sub PaddingScalesALargerSourceIntoTheFrameWithBars()
        Dim Clip As String = MakeClip("wide.avi", "640x360")
        WithMain(Sub(F)
                     ' A 640x360 source padded to 16/9 must come out at the default 320x240 frame
                     ' size.
                     F.PaddingCheckBox.Checked = True
                     F.PaddingFormat.Text = "16/9"
                     F.Source.Items.Add(Clip)
                     RunBatch(F)
                     Assert.Contains("----- Exited with code 0", Log(F))
                 End Sub)
        ' csv=p=0 prints only the values, so the first stream's line reads as "width,height".
        Dim Probe As New Process With {.StartInfo = New ProcessStartInfo("ffprobe", "-v error -show_entries stream=width,height -of csv=p=0 """ & Path.Combine(Work, "wide.mpg") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        Probe.Start()
        Assert.StartsWith("320,240", Probe.StandardOutput.ReadLine)
    End Sub

    <Fact>
    Public Sub CloseGoesBackToTheSettings()
        WithMain(Sub(F)
                     ' No source was added, yet the batch still disables and re-enables Run and
                     ' shows the log.
                     RunBatch(F)
                     Assert.True(F.Output.Visible)
                     F.Run.PerformClick()
                     Assert.False(F.Output.Visible)
                     Assert.Equal("Run ffmpeg", F.Run.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickingALogLineCopiesItsMessage()
        WithMain(Sub(F)
                     F.Source.Items.Add(Path.Combine(Work, "missing.avi"))
                     RunBatch(F)
                     Clipboard.SetText("before")
                     ' With no row selected, a double-click must leave the clipboard untouched.
                     Raise(F.Output, "OnDoubleClick", EventArgs.Empty)
                     Assert.Equal("before", Clipboard.GetText)
                     F.Output.Items(0).Selected = True
                     Raise(F.Output, "OnDoubleClick", EventArgs.Empty)
                     ' After the first row is selected, its message column is copied.
                     Assert.Equal(F.Output.Items(0).SubItems(1).Text, Clipboard.GetText)
                 End Sub)
    End Sub
End Class
