<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NorvivexMediaPlayerUC2
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NorvivexMediaPlayerUC2))
        Me.nudSec = New System.Windows.Forms.NumericUpDown()
        Me.lblSec = New System.Windows.Forms.Label()
        Me.tbVolume = New System.Windows.Forms.TrackBar()
        Me.timerPos = New System.Windows.Forms.Timer(Me.components)
        Me.picPause = New System.Windows.Forms.PictureBox()
        Me.picPlay = New System.Windows.Forms.PictureBox()
        Me.picMute = New System.Windows.Forms.PictureBox()
        Me.picBack = New System.Windows.Forms.PictureBox()
        Me.picBackJump = New System.Windows.Forms.PictureBox()
        Me.picPlaylist = New System.Windows.Forms.PictureBox()
        Me.picNextJump = New System.Windows.Forms.PictureBox()
        Me.picNext = New System.Windows.Forms.PictureBox()
        Me.picStop = New System.Windows.Forms.PictureBox()
        Me.tbPos = New System.Windows.Forms.TrackBar()
        Me.AxMediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.nudSec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackJump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPlaylist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNextJump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudSec
        '
        Me.nudSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudSec.Location = New System.Drawing.Point(251, 41)
        Me.nudSec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudSec.Name = "nudSec"
        Me.nudSec.Size = New System.Drawing.Size(49, 23)
        Me.nudSec.TabIndex = 1
        Me.nudSec.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblSec
        '
        Me.lblSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSec.AutoSize = True
        Me.lblSec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSec.Location = New System.Drawing.Point(303, 44)
        Me.lblSec.Name = "lblSec"
        Me.lblSec.Size = New System.Drawing.Size(45, 16)
        Me.lblSec.TabIndex = 2
        Me.lblSec.Text = "Sec(s)"
        '
        'tbVolume
        '
        Me.tbVolume.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVolume.AutoSize = False
        Me.tbVolume.Location = New System.Drawing.Point(460, 42)
        Me.tbVolume.Margin = New System.Windows.Forms.Padding(0)
        Me.tbVolume.Maximum = 0
        Me.tbVolume.Minimum = -9640
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(73, 23)
        Me.tbVolume.TabIndex = 3
        Me.tbVolume.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'timerPos
        '
        Me.timerPos.Enabled = True
        '
        'picPause
        '
        Me.picPause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPause.Enabled = False
        Me.picPause.Image = CType(resources.GetObject("picPause.Image"), System.Drawing.Image)
        Me.picPause.Location = New System.Drawing.Point(30, 38)
        Me.picPause.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picPause.Name = "picPause"
        Me.picPause.Size = New System.Drawing.Size(26, 27)
        Me.picPause.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPause.TabIndex = 1
        Me.picPause.TabStop = False
        '
        'picPlay
        '
        Me.picPlay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPlay.Enabled = False
        Me.picPlay.Image = My.Resources.Resources.DisablePlay_32
        Me.picPlay.Location = New System.Drawing.Point(3, 38)
        Me.picPlay.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picPlay.Name = "picPlay"
        Me.picPlay.Size = New System.Drawing.Size(26, 27)
        Me.picPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPlay.TabIndex = 1
        Me.picPlay.TabStop = False
        '
        'picMute
        '
        Me.picMute.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picMute.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMute.Image = My.Resources.Resources.VoiceOn
        Me.picMute.Location = New System.Drawing.Point(436, 38)
        Me.picMute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picMute.Name = "picMute"
        Me.picMute.Size = New System.Drawing.Size(26, 27)
        Me.picMute.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picMute.TabIndex = 1
        Me.picMute.TabStop = False
        '
        'picBack
        '
        Me.picBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBack.Enabled = False
        Me.picBack.Image = My.Resources.Resources.DisableBack
        Me.picBack.Location = New System.Drawing.Point(191, 38)
        Me.picBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picBack.Name = "picBack"
        Me.picBack.Size = New System.Drawing.Size(26, 27)
        Me.picBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBack.TabIndex = 1
        Me.picBack.TabStop = False
        '
        'picBackJump
        '
        Me.picBackJump.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBackJump.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBackJump.Enabled = False
        Me.picBackJump.Image = My.Resources.Resources.DisableBackJump
        Me.picBackJump.Location = New System.Drawing.Point(218, 38)
        Me.picBackJump.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picBackJump.Name = "picBackJump"
        Me.picBackJump.Size = New System.Drawing.Size(31, 27)
        Me.picBackJump.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBackJump.TabIndex = 1
        Me.picBackJump.TabStop = False
        '
        'picPlaylist
        '
        Me.picPlaylist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPlaylist.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPlaylist.Image = CType(resources.GetObject("picPlaylist.Image"), System.Drawing.Image)
        Me.picPlaylist.Location = New System.Drawing.Point(572, 38)
        Me.picPlaylist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picPlaylist.Name = "picPlaylist"
        Me.picPlaylist.Size = New System.Drawing.Size(26, 27)
        Me.picPlaylist.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPlaylist.TabIndex = 1
        Me.picPlaylist.TabStop = False
        '
        'picNextJump
        '
        Me.picNextJump.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNextJump.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNextJump.Enabled = False
        Me.picNextJump.Image = My.Resources.Resources.DisableNextJump
        Me.picNextJump.Location = New System.Drawing.Point(346, 38)
        Me.picNextJump.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picNextJump.Name = "picNextJump"
        Me.picNextJump.Size = New System.Drawing.Size(26, 27)
        Me.picNextJump.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picNextJump.TabIndex = 1
        Me.picNextJump.TabStop = False
        '
        'picNext
        '
        Me.picNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Enabled = False
        Me.picNext.Image = My.Resources.Resources.DisableNext
        Me.picNext.Location = New System.Drawing.Point(373, 38)
        Me.picNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(26, 27)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picNext.TabIndex = 1
        Me.picNext.TabStop = False
        '
        'picStop
        '
        Me.picStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picStop.Enabled = False
        Me.picStop.Image = My.Resources.Resources.DisableStop_32
        Me.picStop.Location = New System.Drawing.Point(57, 38)
        Me.picStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picStop.Name = "picStop"
        Me.picStop.Size = New System.Drawing.Size(26, 27)
        Me.picStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picStop.TabIndex = 1
        Me.picStop.TabStop = False
        '
        'tbPos
        '
        Me.tbPos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPos.AutoSize = False
        Me.tbPos.Location = New System.Drawing.Point(3, 4)
        Me.tbPos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbPos.Name = "tbPos"
        Me.tbPos.Size = New System.Drawing.Size(603, 30)
        Me.tbPos.TabIndex = 0
        Me.tbPos.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'AxMediaPlayer1
        '
        Me.AxMediaPlayer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxMediaPlayer1.Enabled = True
        Me.AxMediaPlayer1.Location = New System.Drawing.Point(0, 79)
        Me.AxMediaPlayer1.Name = "AxMediaPlayer1"
        Me.AxMediaPlayer1.OcxState = CType(resources.GetObject("AxMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMediaPlayer1.Size = New System.Drawing.Size(607, 63)
        Me.AxMediaPlayer1.TabIndex = 4
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'NorvivexMediaPlayerUC2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.AxMediaPlayer1)
        Me.Controls.Add(Me.tbPos)
        Me.Controls.Add(Me.picPause)
        Me.Controls.Add(Me.picPlay)
        Me.Controls.Add(Me.picMute)
        Me.Controls.Add(Me.picBack)
        Me.Controls.Add(Me.tbVolume)
        Me.Controls.Add(Me.picBackJump)
        Me.Controls.Add(Me.picPlaylist)
        Me.Controls.Add(Me.picNextJump)
        Me.Controls.Add(Me.lblSec)
        Me.Controls.Add(Me.picNext)
        Me.Controls.Add(Me.nudSec)
        Me.Controls.Add(Me.picStop)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximumSize = New System.Drawing.Size(7000, 120)
        Me.MinimumSize = New System.Drawing.Size(607, 98)
        Me.Name = "NorvivexMediaPlayerUC2"
        Me.Size = New System.Drawing.Size(607, 99)
        CType(Me.nudSec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackJump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPlaylist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNextJump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picPlay As System.Windows.Forms.PictureBox
    Friend WithEvents picPause As System.Windows.Forms.PictureBox
    Friend WithEvents picStop As System.Windows.Forms.PictureBox
    Friend WithEvents picBack As System.Windows.Forms.PictureBox
    Friend WithEvents picBackJump As System.Windows.Forms.PictureBox
    Friend WithEvents nudSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSec As System.Windows.Forms.Label
    Friend WithEvents picNextJump As System.Windows.Forms.PictureBox
    Friend WithEvents picNext As System.Windows.Forms.PictureBox
    Friend WithEvents picPlaylist As System.Windows.Forms.PictureBox
    Friend WithEvents tbVolume As System.Windows.Forms.TrackBar
    Friend WithEvents picMute As System.Windows.Forms.PictureBox
    Friend WithEvents timerPos As System.Windows.Forms.Timer
    Public WithEvents tbPos As System.Windows.Forms.TrackBar
    Friend WithEvents AxMediaPlayer1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
