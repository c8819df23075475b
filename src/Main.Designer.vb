<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Source = New System.Windows.Forms.ListBox
        Me.VideoCodec = New System.Windows.Forms.ComboBox
        Me.AudioCodec = New System.Windows.Forms.ComboBox
        Me.VideoBitrate = New System.Windows.Forms.NumericUpDown
        Me.AudioBitrate = New System.Windows.Forms.NumericUpDown
        Me.SourceGroup = New System.Windows.Forms.GroupBox
        Me.VideoGroup = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.VCodecLabel = New System.Windows.Forms.Label
        Me.VBitrateCheckBox = New System.Windows.Forms.CheckBox
        Me.SizeCheckBox = New System.Windows.Forms.CheckBox
        Me.VWidth = New System.Windows.Forms.NumericUpDown
        Me.XLabel = New System.Windows.Forms.Label
        Me.VHeight = New System.Windows.Forms.NumericUpDown
        Me.PaddingCheckBox = New System.Windows.Forms.CheckBox
        Me.PaddingFormat = New System.Windows.Forms.ComboBox
        Me.AudioGroup = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.ACodecCheckBox = New System.Windows.Forms.CheckBox
        Me.ABitrateCheckBox = New System.Windows.Forms.CheckBox
        Me.AChannelsCheckBox = New System.Windows.Forms.CheckBox
        Me.AudioChannels = New System.Windows.Forms.NumericUpDown
        Me.Run = New System.Windows.Forms.Button
        Me.Output = New System.Windows.Forms.ListView
        Me.TimeHeader = New System.Windows.Forms.ColumnHeader
        Me.MessageHeader = New System.Windows.Forms.ColumnHeader
        Me.Browse = New System.Windows.Forms.Button
        Me.Destination = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.Preset = New System.Windows.Forms.ComboBox
        Me.PresetLabel = New System.Windows.Forms.Label
        CType(Me.VideoBitrate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AudioBitrate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SourceGroup.SuspendLayout()
        Me.VideoGroup.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.VWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AudioGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.AudioChannels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Source
        '
        Me.Source.AllowDrop = True
        Me.Source.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Source.FormattingEnabled = True
        Me.Source.IntegralHeight = False
        Me.Source.Location = New System.Drawing.Point(6, 19)
        Me.Source.Name = "Source"
        Me.Source.Size = New System.Drawing.Size(680, 138)
        Me.Source.TabIndex = 0
        '
        'VideoCodec
        '
        Me.VideoCodec.FormattingEnabled = True
        Me.VideoCodec.Items.AddRange(New Object() {"asv1 - asv - ASUS V1", _
            "asv2 - asv - ASUS V2", _
            "dnxhd - any - VC3/DNxHD", _
            "dvvideo - dv - DV (Digital Video)", _
            "ffv1 - any - FFmpeg video codec #1", _
            "ffvhuff - any - Huffyuv FFmpeg variant", _
            "flashsv - flv - Flash Screen Video", _
            "flv - flv - Flash Video (FLV) / Sorenson Spark / Sorenson H.263", _
            "h261 - avi - H.261", _
            "h263 - avi - H.263 / H.263-1996", _
            "h263p - avi - H.263+ / H.263-1998 / H.263 version 2", _
            "huffyuv - any - Huffyuv / HuffYUV", _
            "libschroedinger - any - libschroedinger Dirac 2.2", _
            "libtheora - ogg - libtheora Theora", _
            "libvpx - any - libvpx VP8", _
            "libx264 - any - libx264 H.264 / AVC / MPEG-4 AVC / MPEG-4 part 10", _
            "libxvid - any - libxvidcore MPEG-4 part 2", _
            "mjpeg - mjpeg - MJPEG (Motion JPEG)", _
            "mpeg1video - mpg - MPEG-1 video", _
            "mpeg2video - mpg - MPEG-2 video", _
            "mpeg4 - mp4 - MPEG-4 part 2", _
            "msmpeg4 - mp4 - MPEG-4 part 2 Microsoft variant version 3", _
            "msmpeg4v1 - mp4 - MPEG-4 part 2 Microsoft variant version 1", _
            "msmpeg4v2 - mp4 - MPEG-4 part 2 Microsoft variant version 2", _
            "qtrle -  - QuickTime Animation (RLE) video", _
            "rawvideo - raw - raw video", _
            "roqvideo - any - id RoQ video", _
            "rv10 - rm - RealVideo 1.0", _
            "rv20 - rm - RealVideo 2.0", _
            "sgi - any - SGI image", _
            "snow - any - Snow", _
            "svq1 - any - Sorenson Vector Quantizer 1 / Sorenson Video 1 / SVQ1", _
            "v210 - any - Uncompressed 4:2:2 10-bit", _
            "wmv1 - wmv - Windows Media Video 7", _
            "wmv2 - wmv - Windows Media Video 8", _
            "zmbv -  - Zip Motion Blocks Video"})
        Me.VideoCodec.Location = New System.Drawing.Point(90, 3)
        Me.VideoCodec.Name = "VideoCodec"
        Me.VideoCodec.Size = New System.Drawing.Size(380, 21)
        Me.VideoCodec.TabIndex = 1
        Me.VideoCodec.Text = "mpeg2video - mpg - MPEG-2 video"
        '
        'AudioCodec
        '
        Me.AudioCodec.FormattingEnabled = True
        Me.AudioCodec.Items.AddRange(New Object() {"aac - aac - Advanced Audio Coding", _
            "ac3 - ac3 - ATSC A/52A (AC-3)", _
            "adpcm_adx - adpcm - SEGA CRI ADX ADPCM", _
            "adpcm_ima_qt - adpcm - ADPCM IMA QuickTime", _
            "adpcm_ima_wav - adpcm - ADPCM IMA WAV", _
            "adpcm_ms - adpcm - ADPCM Microsoft", _
            "adpcm_swf - adpcm - ADPCM Shockwave Flash", _
            "adpcm_yamaha - adpcm - ADPCM Yamaha", _
            "alac - aac - ALAC (Apple Lossless Audio Codec)", _
            "flac - flac - FLAC (Free Lossless Audio Codec)", _
            "g726 - any - G.726 ADPCM", _
            "libgsm - gsm - libgsm GSM", _
            "libgsm_ms - gsm - libgsm GSM Microsoft variant", _
            "libmp3lame - mp3 - libmp3lame MP3 (MPEG audio layer 3)", _
            "libopencore_amrnb - any - OpenCORE Adaptive Multi-Rate (AMR) Narrow-Band", _
            "libvorbis - ogg - libvorbis Vorbis", _
            "mp2 - mp2 - MP2 (MPEG audio layer 2)", _
            "nellymoser - any - Nellymoser Asao", _
            "pcm_alaw - pcm - PCM A-law", _
            "pcm_f32be - pcm - PCM 32-bit floating point big-endian", _
            "pcm_f32le - pcm - PCM 32-bit floating point little-endian", _
            "pcm_f64be - pcm - PCM 64-bit floating point big-endian", _
            "pcm_f64le - pcm - PCM 64-bit floating point little-endian", _
            "pcm_mulaw - pcm - PCM mu-law", _
            "pcm_s16be - pcm - PCM signed 16-bit big-endian", _
            "pcm_s16le - pcm - PCM signed 16-bit little-endian", _
            "pcm_s24be - pcm - PCM signed 24-bit big-endian", _
            "pcm_s24daud - pcm - PCM D-Cinema audio signed 24-bit", _
            "pcm_s24le - pcm - PCM signed 24-bit little-endian", _
            "pcm_s32be - pcm - PCM signed 32-bit big-endian", _
            "pcm_s32le - pcm - PCM signed 32-bit little-endian", _
            "pcm_s8 - pcm - PCM signed 8-bit", _
            "pcm_u16be - pcm - PCM unsigned 16-bit big-endian", _
            "pcm_u16le - pcm - PCM unsigned 16-bit little-endian", _
            "pcm_u24be - pcm - PCM unsigned 24-bit big-endian", _
            "pcm_u24le - pcm - PCM unsigned 24-bit little-endian", _
            "pcm_u32be - pcm - PCM unsigned 32-bit big-endian", _
            "pcm_u32le - pcm - PCM unsigned 32-bit little-endian", _
            "pcm_u8 - pcm - PCM unsigned 8-bit", _
            "pcm_zork - pcm - PCM Zork", _
            "real_144 - rm - RealAudio 1.0 (14.4K) encoder", _
            "roq_dpcm - dpcm - id RoQ DPCM", _
            "sonic - any - Sonic", _
            "sonicls - any - Sonic lossless", _
            "vorbis - ogg - Vorbis", _
            "wmav1 - wma - Windows Media Audio 1", _
            "wmav2 - wma - Windows Media Audio 2"})
        Me.AudioCodec.Location = New System.Drawing.Point(109, 3)
        Me.AudioCodec.Name = "AudioCodec"
        Me.AudioCodec.Size = New System.Drawing.Size(361, 21)
        Me.AudioCodec.TabIndex = 2
        Me.AudioCodec.Text = "libmp3lame - mp3 - libmp3lame MP3 (MPEG audio layer 3)"
        '
        'VideoBitrate
        '
        Me.VideoBitrate.Location = New System.Drawing.Point(628, 3)
        Me.VideoBitrate.Maximum = New Decimal(New Integer() {1280, 0, 0, 0})
        Me.VideoBitrate.Minimum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.VideoBitrate.Name = "VideoBitrate"
        Me.VideoBitrate.Size = New System.Drawing.Size(55, 21)
        Me.VideoBitrate.TabIndex = 3
        Me.VideoBitrate.Value = New Decimal(New Integer() {720, 0, 0, 0})
        '
        'AudioBitrate
        '
        Me.AudioBitrate.Location = New System.Drawing.Point(628, 3)
        Me.AudioBitrate.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.AudioBitrate.Minimum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.AudioBitrate.Name = "AudioBitrate"
        Me.AudioBitrate.Size = New System.Drawing.Size(55, 21)
        Me.AudioBitrate.TabIndex = 4
        Me.AudioBitrate.Value = New Decimal(New Integer() {192, 0, 0, 0})
        '
        'SourceGroup
        '
        Me.SourceGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SourceGroup.Controls.Add(Me.Source)
        Me.SourceGroup.Location = New System.Drawing.Point(12, 12)
        Me.SourceGroup.Name = "SourceGroup"
        Me.SourceGroup.Size = New System.Drawing.Size(692, 163)
        Me.SourceGroup.TabIndex = 7
        Me.SourceGroup.TabStop = False
        Me.SourceGroup.Text = "Source files"
        '
        'VideoGroup
        '
        Me.VideoGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VideoGroup.Controls.Add(Me.FlowLayoutPanel1)
        Me.VideoGroup.Location = New System.Drawing.Point(12, 181)
        Me.VideoGroup.Name = "VideoGroup"
        Me.VideoGroup.Size = New System.Drawing.Size(692, 77)
        Me.VideoGroup.TabIndex = 8
        Me.VideoGroup.TabStop = False
        Me.VideoGroup.Text = "Video settings"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.VCodecLabel)
        Me.FlowLayoutPanel1.Controls.Add(Me.VideoCodec)
        Me.FlowLayoutPanel1.Controls.Add(Me.VBitrateCheckBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.VideoBitrate)
        Me.FlowLayoutPanel1.Controls.Add(Me.SizeCheckBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.VWidth)
        Me.FlowLayoutPanel1.Controls.Add(Me.XLabel)
        Me.FlowLayoutPanel1.Controls.Add(Me.VHeight)
        Me.FlowLayoutPanel1.Controls.Add(Me.PaddingCheckBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.PaddingFormat)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(686, 57)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'VCodecLabel
        '
        Me.VCodecLabel.Location = New System.Drawing.Point(3, 0)
        Me.VCodecLabel.Name = "VCodecLabel"
        Me.VCodecLabel.Size = New System.Drawing.Size(81, 24)
        Me.VCodecLabel.TabIndex = 1
        Me.VCodecLabel.Text = "Video codec:"
        Me.VCodecLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VBitrateCheckBox
        '
        Me.VBitrateCheckBox.Checked = True
        Me.VBitrateCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VBitrateCheckBox.Location = New System.Drawing.Point(476, 3)
        Me.VBitrateCheckBox.Name = "VBitrateCheckBox"
        Me.VBitrateCheckBox.Size = New System.Drawing.Size(146, 21)
        Me.VBitrateCheckBox.TabIndex = 0
        Me.VBitrateCheckBox.Text = "Video bitrate (kbps):"
        '
        'SizeCheckBox
        '
        Me.SizeCheckBox.Checked = True
        Me.SizeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SizeCheckBox.Location = New System.Drawing.Point(3, 30)
        Me.SizeCheckBox.Name = "SizeCheckBox"
        Me.SizeCheckBox.Size = New System.Drawing.Size(55, 21)
        Me.SizeCheckBox.TabIndex = 5
        Me.SizeCheckBox.Text = "Size:"
        '
        'VWidth
        '
        Me.VWidth.Location = New System.Drawing.Point(64, 30)
        Me.VWidth.Maximum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.VWidth.Minimum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.VWidth.Name = "VWidth"
        Me.VWidth.Size = New System.Drawing.Size(47, 21)
        Me.VWidth.TabIndex = 6
        Me.VWidth.Value = New Decimal(New Integer() {320, 0, 0, 0})
        '
        'XLabel
        '
        Me.XLabel.Location = New System.Drawing.Point(117, 27)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(14, 24)
        Me.XLabel.TabIndex = 7
        Me.XLabel.Text = "x"
        Me.XLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VHeight
        '
        Me.VHeight.Location = New System.Drawing.Point(137, 30)
        Me.VHeight.Maximum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.VHeight.Minimum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.VHeight.Name = "VHeight"
        Me.VHeight.Size = New System.Drawing.Size(47, 21)
        Me.VHeight.TabIndex = 8
        Me.VHeight.Value = New Decimal(New Integer() {240, 0, 0, 0})
        '
        'PaddingCheckBox
        '
        Me.PaddingCheckBox.Location = New System.Drawing.Point(190, 30)
        Me.PaddingCheckBox.Name = "PaddingCheckBox"
        Me.PaddingCheckBox.Size = New System.Drawing.Size(210, 21)
        Me.PaddingCheckBox.TabIndex = 9
        Me.PaddingCheckBox.Text = "Pad video; original file ratio was"
        '
        'PaddingFormat
        '
        Me.PaddingFormat.Enabled = False
        Me.PaddingFormat.FormattingEnabled = True
        Me.PaddingFormat.Items.AddRange(New Object() {"4/3", "16/9"})
        Me.PaddingFormat.Location = New System.Drawing.Point(406, 30)
        Me.PaddingFormat.Name = "PaddingFormat"
        Me.PaddingFormat.Size = New System.Drawing.Size(64, 21)
        Me.PaddingFormat.TabIndex = 10
        '
        'AudioGroup
        '
        Me.AudioGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AudioGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.AudioGroup.Location = New System.Drawing.Point(12, 264)
        Me.AudioGroup.Name = "AudioGroup"
        Me.AudioGroup.Size = New System.Drawing.Size(692, 74)
        Me.AudioGroup.TabIndex = 9
        Me.AudioGroup.TabStop = False
        Me.AudioGroup.Text = "Audio settings"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.ACodecCheckBox)
        Me.FlowLayoutPanel2.Controls.Add(Me.AudioCodec)
        Me.FlowLayoutPanel2.Controls.Add(Me.ABitrateCheckBox)
        Me.FlowLayoutPanel2.Controls.Add(Me.AudioBitrate)
        Me.FlowLayoutPanel2.Controls.Add(Me.AChannelsCheckBox)
        Me.FlowLayoutPanel2.Controls.Add(Me.AudioChannels)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 17)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(686, 54)
        Me.FlowLayoutPanel2.TabIndex = 2
        '
        'ACodecCheckBox
        '
        Me.ACodecCheckBox.Checked = True
        Me.ACodecCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ACodecCheckBox.Location = New System.Drawing.Point(3, 3)
        Me.ACodecCheckBox.Name = "ACodecCheckBox"
        Me.ACodecCheckBox.Size = New System.Drawing.Size(100, 21)
        Me.ACodecCheckBox.TabIndex = 1
        Me.ACodecCheckBox.Text = "Audio codec:"
        '
        'ABitrateCheckBox
        '
        Me.ABitrateCheckBox.Checked = True
        Me.ABitrateCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ABitrateCheckBox.Location = New System.Drawing.Point(476, 3)
        Me.ABitrateCheckBox.Name = "ABitrateCheckBox"
        Me.ABitrateCheckBox.Size = New System.Drawing.Size(146, 21)
        Me.ABitrateCheckBox.TabIndex = 0
        Me.ABitrateCheckBox.Text = "Audio bitrate (kbps):"
        '
        'AChannelsCheckBox
        '
        Me.AChannelsCheckBox.Location = New System.Drawing.Point(3, 30)
        Me.AChannelsCheckBox.Name = "AChannelsCheckBox"
        Me.AChannelsCheckBox.Size = New System.Drawing.Size(117, 21)
        Me.AChannelsCheckBox.TabIndex = 7
        Me.AChannelsCheckBox.Text = "Audio channels:"
        Me.AChannelsCheckBox.UseVisualStyleBackColor = True
        '
        'AudioChannels
        '
        Me.AudioChannels.Enabled = False
        Me.AudioChannels.Location = New System.Drawing.Point(126, 30)
        Me.AudioChannels.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.AudioChannels.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.AudioChannels.Name = "AudioChannels"
        Me.AudioChannels.Size = New System.Drawing.Size(35, 21)
        Me.AudioChannels.TabIndex = 6
        Me.AudioChannels.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Run
        '
        Me.Run.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Run.Location = New System.Drawing.Point(605, 371)
        Me.Run.Name = "Run"
        Me.Run.Size = New System.Drawing.Size(99, 23)
        Me.Run.TabIndex = 11
        Me.Run.Tag = "Close"
        Me.Run.Text = "Run ffmpeg"
        Me.Run.UseVisualStyleBackColor = True
        '
        'Output
        '
        Me.Output.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Output.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TimeHeader, Me.MessageHeader})
        Me.Output.FullRowSelect = True
        Me.Output.GridLines = True
        Me.Output.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.Output.Location = New System.Drawing.Point(12, 12)
        Me.Output.MultiSelect = False
        Me.Output.Name = "Output"
        Me.Output.Size = New System.Drawing.Size(692, 353)
        Me.Output.TabIndex = 12
        Me.Output.UseCompatibleStateImageBehavior = False
        Me.Output.View = System.Windows.Forms.View.Details
        Me.Output.Visible = False
        '
        'TimeHeader
        '
        Me.TimeHeader.Text = "Time"
        '
        'MessageHeader
        '
        Me.MessageHeader.Text = "Message"
        '
        'Browse
        '
        Me.Browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Browse.Location = New System.Drawing.Point(673, 344)
        Me.Browse.Name = "Browse"
        Me.Browse.Size = New System.Drawing.Size(31, 21)
        Me.Browse.TabIndex = 6
        Me.Browse.Text = "..."
        Me.Browse.UseVisualStyleBackColor = True
        '
        'Destination
        '
        Me.Destination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Destination.Location = New System.Drawing.Point(105, 344)
        Me.Destination.Name = "Destination"
        Me.Destination.Size = New System.Drawing.Size(562, 21)
        Me.Destination.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 347)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Output folder: "
        '
        'Preset
        '
        Me.Preset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Preset.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Preset.FormattingEnabled = True
        Me.Preset.Items.AddRange(New Object() {"Rockbox 4/3    - mpeg2video;720;320;240;4/3;libmp3lame;192;2", "Rockbox 16/9   - mpeg2video;720;320;240;16/9;libmp3lame;192;2", "Ipod 4/3       - mpeg4;720;320;240;4/3;aac;192;2"})
        Me.Preset.Location = New System.Drawing.Point(66, 371)
        Me.Preset.Name = "Preset"
        Me.Preset.Size = New System.Drawing.Size(533, 23)
        Me.Preset.TabIndex = 13
        '
        'PresetLabel
        '
        Me.PresetLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PresetLabel.AutoSize = True
        Me.PresetLabel.Location = New System.Drawing.Point(12, 376)
        Me.PresetLabel.Name = "PresetLabel"
        Me.PresetLabel.Size = New System.Drawing.Size(48, 13)
        Me.PresetLabel.TabIndex = 14
        Me.PresetLabel.Text = "Preset:"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 406)
        Me.Controls.Add(Me.PresetLabel)
        Me.Controls.Add(Me.Preset)
        Me.Controls.Add(Me.Run)
        Me.Controls.Add(Me.Destination)
        Me.Controls.Add(Me.AudioGroup)
        Me.Controls.Add(Me.SourceGroup)
        Me.Controls.Add(Me.Browse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.VideoGroup)
        Me.Controls.Add(Me.Output)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Main"
        Me.Text = "FFMpeg GUI, by Fabrikam"
        CType(Me.VideoBitrate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AudioBitrate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SourceGroup.ResumeLayout(False)
        Me.VideoGroup.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.VWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AudioGroup.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.AudioChannels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Source As System.Windows.Forms.ListBox
    Friend WithEvents VideoCodec As System.Windows.Forms.ComboBox
    Friend WithEvents AudioCodec As System.Windows.Forms.ComboBox
    Friend WithEvents VideoBitrate As System.Windows.Forms.NumericUpDown
    Friend WithEvents AudioBitrate As System.Windows.Forms.NumericUpDown
    Friend WithEvents SourceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents VideoGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents VCodecLabel As System.Windows.Forms.Label
    Friend WithEvents VBitrateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AudioGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ACodecCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ABitrateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Run As System.Windows.Forms.Button
    Friend WithEvents Output As System.Windows.Forms.ListView
    Friend WithEvents SizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents VWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents XLabel As System.Windows.Forms.Label
    Friend WithEvents VHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimeHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents MessageHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents Browse As System.Windows.Forms.Button
    Friend WithEvents Destination As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents AudioChannels As System.Windows.Forms.NumericUpDown
    Friend WithEvents AChannelsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PaddingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PaddingFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Preset As System.Windows.Forms.ComboBox
    Friend WithEvents PresetLabel As System.Windows.Forms.Label

End Class
