' Converts dropped media files with an ffmpeg.exe that sits beside the application, using settings
' taken from the form's controls. Run_Click turns those settings into argument fragments held in
' fields, then hands a copy of the source list to ProcessFiles on a worker thread. ProcessFiles
' reaches the UI only through Invoke: it adds one log group per file and logs lines into it with
' LogItem, which always writes to the last group added. Presets are stored as "name -
' f0;f1;...;f7" lines; Preset_SelectedIndexChanged applies them to the controls, and UpdatePreset
' writes the same format back while PausePresetUpdates is off.
Imports System.Threading
Imports System.IO
Imports System.Text

Public Class Main
    ''' <summary>
    ''' Argument fragments built by Run_Click and read by the worker thread; each stays empty when
    ''' its option is unchecked, leaving a blank slot in ArgsString.
    ''' </summary>
    Private VSize As String = ""
    Private ACodec As String = ""
    Private VCodec As String = ""
    Private ABitrate As String = ""
    Private VBitrate As String = ""
    Private AChannels As String = ""
    Private VPadding As String = ""
    Private Extension As String
    Private DestinationFolder As String

    Private Const SizeString As String = "-s {0}x{1}"
    Private Const VCodecString As String = "-vcodec {0}"
    Private Const VBitrateString As String = "-b {0}k"
    Private Const ACodecString As String = "-acodec {0}"
    Private Const ABitrateString As String = "-ab {0}k"
    Private Const AChannelsString As String = "-ac {0}"
    ''' <summary>
    ''' Slots {0} and {1} are the full frame, {2} and {3} the bar offsets, and {4} and {5} the
    ''' scaled content size.
    ''' </summary>
    Private Const VPaddingString As String = "-vf scale={4}:{5},pad={0}:{1}:{2}:{3}:black"
    ''' <summary>
    ''' Slot {0} is the source, {1} to {7} are the optional fragments in the order Run_Click fills
    ''' them, and {8} is the destination.
    ''' </summary>
    Private Const ArgsString As String = "-i ""{0}"" -strict experimental -y -ar 44100 {1} {2} {3} {4} {5} {6} {7} ""{8}"""
    Private Const PresetsFile As String = "presets.txt"

    ''' <summary>
    ''' The same button starts a run and switches back to the settings: each click swaps the caption
    ''' and flips Output's visibility, and work only starts when Output has just become visible.
    ''' </summary>
    Private Sub Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run.Click
        SwapRunText()
        Output.Visible = Not Output.Visible

        If Not Output.Visible Then Exit Sub

        Dim AdjustedPadWidth As Integer = VWidth.Value
        Dim AdjustedPadHeight As Integer = VHeight.Value
        If PaddingCheckBox.Checked AndAlso PaddingFormat.Text.Contains("/") Then
            ' The numerator and denominator are strings, so they are converted implicitly, e.g.
            ' "16/9" gives about 1.78; text without a "/" leaves padding off.
            Dim ratio As Double = (PaddingFormat.Text.Split("/")(0)) / (PaddingFormat.Text.Split("/")(1))
            ' The content area keeps the source ratio inside the frame and is rounded down to even
            ' sizes. The scale filter fits the video to this area, the pad filter adds black bars
            ' up to the full frame, and -s keeps that frame. For example, with a 320x240 frame and
            ' "16/9": height = min(240, 320/1.78) = 180, width = 320, offsets x = 0 and
            ' y = (240-180)/2 = 30, giving "scale=320:180,pad=320:240:0:30:black".
            AdjustedPadHeight = Math.Min(VHeight.Value, VWidth.Value / ratio)
            ' Assigning the Double to an Integer has already rounded it; halving, truncating and
            ' doubling then forces an even size, e.g. 181 becomes 180.
            AdjustedPadHeight = Math.Truncate(AdjustedPadHeight / 2) * 2
            AdjustedPadWidth = ratio * AdjustedPadHeight
            AdjustedPadWidth = Math.Truncate(AdjustedPadWidth / 2) * 2
            VPadding = String.Format(VPaddingString, VWidth.Value, VHeight.Value, Math.Truncate((VWidth.Value - AdjustedPadWidth) / 2), Math.Truncate((VHeight.Value - AdjustedPadHeight) / 2), AdjustedPadWidth, AdjustedPadHeight)
        Else
            VPadding = ""
        End If

        ' Codec entries read "name - extension - description". Part 0 is passed to the encoder and
        ' part 1 becomes the output extension. An entry like "qtrle -  - ..." or a bare name yields
        ' an empty extension.
        VCodec = String.Format(VCodecString, VideoCodec.Text.Split("-")(0).Trim)
        VSize = If(SizeCheckBox.Checked, String.Format(SizeString, VWidth.Value, VHeight.Value), "")
        ABitrate = If(ABitrateCheckBox.Checked, String.Format(ABitrateString, AudioBitrate.Value), "")
        VBitrate = If(VBitrateCheckBox.Checked, String.Format(VBitrateString, VideoBitrate.Value), "")
        AChannels = If(AChannelsCheckBox.Checked, String.Format(AChannelsString, AudioChannels.Value), "")
        ACodec = If(ACodecCheckBox.Checked, String.Format(ACodecString, AudioCodec.Text.Split("-")(0).Trim), "")
        Extension = If(VideoCodec.Text.Contains("-"), VideoCodec.Text.Split("-")(1).Trim, "")
        ' A trailing backslash is trimmed before one is added, so an empty destination becomes
        ' just "\", which ProcessFiles treats as "next to the source".
        DestinationFolder = Destination.Text.TrimEnd("\") & "\"
        Dim Files As New List(Of String)
        Dim File As String
        ' The items are copied into a plain list so the worker thread never reads the ListBox
        ' itself.
        For Each File In Source.Items
            Files.Add(File)
        Next
        Dim T As New Thread(AddressOf ProcessFiles)
        T.Start(Files)
    End Sub

    Public Sub AddGroup(ByVal Name As String)
        Output.Groups.Add(New ListViewGroup(Name))
    End Sub

    ''' <summary>
    ''' Toggles rather than sets; ProcessFiles calls it once at the start and once at the end, so
    ''' the button is disabled for exactly one run.
    ''' </summary>
    Public Sub EnableDisableRun()
        Run.Enabled = Not Run.Enabled
    End Sub

    ''' <summary>
    ''' Run.Tag holds the alternate caption, and swapping it with Text twice restores the original.
    ''' </summary>
    Public Sub SwapRunText()
        Dim text As String = Run.Tag
        Run.Tag = Run.Text
        Run.Text = text
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by Run_Click, so every control access goes through Invoke.
    ''' </summary>
    Public Sub ProcessFiles(ByVal Files As List(Of String))
        Dim LogItemD As New LogItemCallBack(AddressOf LogItem)
        Dim DisableRunD As EnableDisableRunCallBack = AddressOf EnableDisableRun
        Invoke(DisableRunD)
        For Each File As String In Files
            Try
                ' The group must exist before any LogItem call for this file, because LogItem puts
                ' entries into the last group.
                Invoke(New AddGroupCallBack(AddressOf AddGroup), File)
                Dim Dest As String = Path.ChangeExtension(File, Extension)
                ' The destination folder is used only when one was entered and it exists;
                ' otherwise the output goes beside the source with the new extension.
                If Not (DestinationFolder = "\") And IO.Directory.Exists(DestinationFolder) Then
                    Dest = DestinationFolder & Path.GetFileName(Dest)
                End If
                Invoke(LogItemD, "----- File Info")
                ' Running ffmpeg with only -i makes it print the stream information for the file,
                ' which LogThread captures into the log.
                Dim PreProc As New Process
                With PreProc.StartInfo
                    SetRedirects(PreProc)
                    .FileName = Application.StartupPath & "\ffmpeg.exe"
                    .Arguments = String.Format("-i ""{0}""", File)
                End With
                LogThread(PreProc)
                Invoke(New ResizeColumnsCallBack(AddressOf ResizeColumns))
                Invoke(LogItemD, "----- End Of File Info")
                Invoke(LogItemD, "")

                ' The conversion runs without redirection, so its progress shows in ffmpeg's own
                ' console window rather than in the log.
                Dim Proc As New Process
                With Proc.StartInfo
                    .FileName = Application.StartupPath & "\ffmpeg.exe"
                    .Arguments = String.Format(ArgsString, File, VSize, VCodec, VBitrate, VPadding, ACodec, ABitrate, AChannels, Dest)
                End With
                Invoke(LogItemD, "----- Running ffmpeg : " & Proc.StartInfo.Arguments)

                Proc.Start()
                Proc.WaitForExit()

                Invoke(LogItemD, "----- Exited with code " & Proc.ExitCode)

                ' On exit code 1 the same command is run again with its output redirected, so the
                ' encoder's messages end up in the log.
                If Proc.ExitCode = 1 Then
                    Invoke(LogItemD, "")
                    Invoke(LogItemD, "----- Running with redirection enabled : " & Proc.StartInfo.Arguments)
                    SetRedirects(Proc)
                    LogThread(Proc)
                    Invoke(LogItemD, "----- Done")
                End If
            Catch ex As InvalidOperationException
            Catch ex As Exception
                Invoke(LogItemD, "Error: " & ex.ToString)
            End Try
        Next
        Invoke(DisableRunD)
    End Sub

    ''' <summary>
    ''' Redirection requires UseShellExecute to be False; CreateNoWindow hides the console for runs
    ''' that are logged.
    ''' </summary>
    Public Sub SetRedirects(ByRef P As Process)
        With P.StartInfo
            .UseShellExecute = False
            .CreateNoWindow = True
            .RedirectStandardOutput = True
            .RedirectStandardError = True
        End With
    End Sub

    ''' <summary>
    ''' Starts the process, logs every standard output line and then every standard error line, each
    ''' indented by four spaces, and returns only after the process has exited.
    ''' </summary>
    Public Sub LogThread(ByVal Proc As Process)
        Dim LogItemD As New LogItemCallBack(AddressOf LogItem)
        Proc.Start()
        ' Standard error is read in the background while standard output is logged, so neither pipe
        ' fills up and blocks the encoder; its lines are logged afterwards.
        Dim ErrorText As Tasks.Task(Of String) = Proc.StandardError.ReadToEndAsync()
        While Not Proc.StandardOutput.EndOfStream
            Invoke(LogItemD, "    " & Proc.StandardOutput.ReadLine())
        End While
        Dim StandardError As New StringReader(ErrorText.Result)
        While StandardError.Peek <> -1
            Invoke(LogItemD, "    " & StandardError.ReadLine())
        End While
        Proc.WaitForExit()
    End Sub

    Private Sub Source_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Source.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Only paths that exist as files are added, so dropped folders are ignored.
    ''' </summary>
    Private Sub Source_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Source.DragDrop
        Dim File As String
        For Each File In e.Data.GetData(DataFormats.FileDrop)
            If IO.File.Exists(File) Then
                Source.Items.Add(File)
            End If
        Next
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageBox.Show("Welcome to FFmpeg GUI, by Fabrikam." & vbCrLf & vbCrLf & _
        "Normally, you shouldn't have to fiddle with the fine-grained settings: just drag&drop files in the 'source' list, and select a preset." & vbCrLf & vbCrLf & _
        "FFmpeg GUI can add black bars on top and bottom of you movies if the movie aspect ratio is not the one of your device. Simply input the original aspect ratio in the format Width/Height in the padding field, and check the 'Pad Video' box." & vbCrLf & vbCrLf & _
        "Unless you specify a destination directory, all files will be put in the same folder as the source." & vbCrLf & vbCrLf & _
        "This is still a beta version, contact me at support@fabrikam.example for suggestions or info")

        ' The relative name is resolved against the current working directory; when the file
        ' exists, its lines replace the presets set up with the form.
        If IO.File.Exists(PresetsFile) Then
            Preset.Items.Clear()
            Dim Reader As New StreamReader(PresetsFile)
            While Not Reader.EndOfStream
                Preset.Items.Add(Reader.ReadLine)
            End While
            Reader.Close()
        End If

        Output.BringToFront()
        PaddingFormat.SelectedIndex = 0
    End Sub

    Delegate Sub EnableDisableRunCallBack()
    Delegate Sub LogItemCallBack(ByVal Text As String)
    Delegate Sub ResizeColumnsCallBack()
    Delegate Sub AddGroupCallBack(ByVal File As String)
    ''' <summary>
    ''' Must run on the UI thread and after at least one AddGroup call; the first column holds the
    ''' time and the second the text.
    ''' </summary>
    Public Sub LogItem(Optional ByVal Text As String = "")
        Dim Item As ListViewItem = Output.Items.Add(Date.Now.ToShortTimeString)
        Item.SubItems.Add(Text)
        Item.IndentCount = 1
        Item.Group = Output.Groups(Output.Groups.Count - 1)
    End Sub

    Private Sub ResizeColumns()
        Dim Header As ColumnHeader
        For Each Header In Output.Columns
            Header.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Next
    End Sub

    Private Sub Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browse.Click
        If FolderBrowser.ShowDialog() = DialogResult.OK Then
            Destination.Text = FolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub Output_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Output.DoubleClick
        If Output.SelectedItems.Count = 0 Then Exit Sub
        ' Copies only the message column, not the timestamp.
        Clipboard.SetData(DataFormats.Text, Output.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub AChannelsCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AChannelsCheckBox.CheckedChanged
        AudioChannels.Enabled = AChannelsCheckBox.Checked
    End Sub

    Private Sub VBitrateCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VBitrateCheckBox.CheckedChanged
        VideoBitrate.Enabled = VBitrateCheckBox.Checked
    End Sub

    Private Sub SizeCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeCheckBox.CheckedChanged
        VHeight.Enabled = SizeCheckBox.Checked
        VWidth.Enabled = SizeCheckBox.Checked
    End Sub

    Private Sub ACodecCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ACodecCheckBox.CheckedChanged
        AudioCodec.Enabled = ACodecCheckBox.Checked
    End Sub

    Private Sub ABitrateCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ABitrateCheckBox.CheckedChanged
        AudioBitrate.Enabled = ABitrateCheckBox.Checked
    End Sub

    Private Sub Preset_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Preset.SelectedIndexChanged
        If Preset.SelectedIndex = -1 Then Exit Sub

        ' The text after the first "-" is split on ";", and the list is padded to eight fields, so
        ' missing trailing fields count as empty and uncheck their options.
        Dim Fields As New List(Of String)(Preset.Text.Split("-")(1).Trim.Split(";"))
        While Fields.Count < 8
            Fields.Add("")
        End While
        ' Setting the controls raises their change events; this flag keeps UpdatePreset from
        ' overwriting the preset being applied.
        PausePresetUpdates = True

        CheckAndSet(VideoCodec.Text, Fields(0))
        CheckAndSet(VideoBitrate.Value, Fields(1), VBitrateCheckBox)
        CheckAndSet(VWidth.Value, Fields(2), SizeCheckBox)
        CheckAndSet(VHeight.Value, Fields(3), SizeCheckBox)
        CheckAndSet(PaddingFormat.Text, Fields(4), PaddingCheckBox)
        CheckAndSet(AudioCodec.Text, Fields(5), ACodecCheckBox)
        CheckAndSet(AudioBitrate.Value, Fields(6), ABitrateCheckBox)
        CheckAndSet(AudioChannels.Value, Fields(7), AChannelsCheckBox)

        ' A preset stores only the codec name; this replaces it with the first full list entry
        ' starting with that name, so Run_Click can read the extension from it.
        MatchText(AudioCodec)
        MatchText(VideoCodec)
        PausePresetUpdates = False
    End Sub

    ''' <summary>
    ''' Set only while Preset_SelectedIndexChanged applies a preset.
    ''' </summary>
    Dim PausePresetUpdates As Boolean = False

    ''' <summary>
    ''' Rebuilds the preset line from the current controls in the field order
    ''' Preset_SelectedIndexChanged reads, e.g. a codec "libx264 - mp4 - ..." with only the size
    ''' 320x240 checked gives "Custom Preset - libx264;;320;240;;;;".
    ''' </summary>
    Public Sub UpdatePreset()
        If PausePresetUpdates Then Exit Sub
        Dim Options As New StringBuilder
        Options.Append("Custom Preset - ")

        AddIfSet(Options, VideoCodec.Text.Split("-")(0).Trim)
        AddIfSet(Options, VideoBitrate.Value, VBitrateCheckBox)
        AddIfSet(Options, VWidth.Value, SizeCheckBox)
        AddIfSet(Options, VHeight.Value, SizeCheckBox)
        AddIfSet(Options, PaddingFormat.Text, PaddingCheckBox)
        AddIfSet(Options, AudioCodec.Text.Split("-")(0).Trim, ACodecCheckBox)
        AddIfSet(Options, AudioBitrate.Value, ABitrateCheckBox)
        AddIfSet(Options, AudioChannels.Value, AChannelsCheckBox)

        ' AddIfSet ends every field with ";", so the last separator is removed to leave eight
        ' fields.
        Preset.Text = Options.Remove(Options.Length - 1, 1).ToString
    End Sub

    ''' <summary>
    ''' Properties passed ByRef are written back after the call, so control text and numeric values
    ''' change here, with strings converted to the property's type; an empty value leaves the field
    ''' as it is but still unchecks the box.
    ''' </summary>
    Public Sub CheckAndSet(ByRef FieldToSet As Object, ByVal Value As String, Optional ByRef AssociatedCheckBox As CheckBox = Nothing)
        If Not Value = "" Then
            FieldToSet = Value
        End If
        If AssociatedCheckBox IsNot Nothing Then
            AssociatedCheckBox.Checked = Not Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Unchecked options add an empty field, so every field keeps its position.
    ''' </summary>
    Public Sub AddIfSet(ByVal Options As StringBuilder, ByVal Value As String, Optional ByVal Box As CheckBox = Nothing)
        Options.Append(If(Box Is Nothing OrElse Box.Checked, Value, ""))
        Options.Append(";")
    End Sub

    Private Sub Source_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Source.KeyUp
        If Source.SelectedIndex = -1 Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            Source.Items.Remove(Source.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' The first item that starts with the current text wins, e.g. "aac" matches the first entry
    ''' beginning with "aac"; with no match the text stays as it is.
    ''' </summary>
    Private Sub MatchText(ByRef Box As ComboBox)
        For Each Item In Box.Items
            If Item.ToString.StartsWith(Box.Text) Then
                Box.Text = Item.ToString
                Exit For
            End If
        Next
    End Sub

    Private Sub PaddingCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PaddingCheckBox.CheckedChanged
        UpdatePreset()
        PaddingFormat.Enabled = PaddingCheckBox.Checked
    End Sub

    Private Sub TextSetting_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoCodec.TextChanged, AudioCodec.TextChanged, PaddingFormat.TextChanged
        UpdatePreset()
    End Sub
End Class
