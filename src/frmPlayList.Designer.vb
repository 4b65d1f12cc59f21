<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlayList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlayList))
        Me.lvPlayList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.cmsMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiWPlay = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGPlay = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewFaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToPhonebookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSendTo = New System.Windows.Forms.ToolStripMenuItem
        Me.FindTargetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToCartableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnLockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MarkAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnMarkAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArchiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.cmsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvPlayList
        '
        Me.lvPlayList.BackColor = System.Drawing.SystemColors.Control
        Me.lvPlayList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvPlayList.ContextMenuStrip = Me.cmsMain
        Me.lvPlayList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPlayList.LargeImageList = Me.ImageList1
        Me.lvPlayList.Location = New System.Drawing.Point(0, 0)
        Me.lvPlayList.Name = "lvPlayList"
        Me.lvPlayList.Size = New System.Drawing.Size(301, 171)
        Me.lvPlayList.SmallImageList = Me.ImageList1
        Me.lvPlayList.TabIndex = 25
        Me.lvPlayList.UseCompatibleStateImageBehavior = False
        Me.lvPlayList.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 600
        '
        'cmsMain
        '
        Me.cmsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiWPlay, Me.tsmiGPlay, Me.ViewFaxToolStripMenuItem, Me.tsmiProperties, Me.AddToPhonebookToolStripMenuItem, Me.tsmiSendTo, Me.FindTargetToolStripMenuItem, Me.AddToCartableToolStripMenuItem, Me.LockToolStripMenuItem, Me.UnLockToolStripMenuItem, Me.MarkAllToolStripMenuItem, Me.UnMarkAllToolStripMenuItem, Me.ArchiveToolStripMenuItem})
        Me.cmsMain.Name = "cmsMain"
        Me.cmsMain.Size = New System.Drawing.Size(225, 290)
        '
        'tsmiWPlay
        '
        Me.tsmiWPlay.Image = CType(resources.GetObject("tsmiWPlay.Image"), System.Drawing.Image)
        Me.tsmiWPlay.Name = "tsmiWPlay"
        Me.tsmiWPlay.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiWPlay.Size = New System.Drawing.Size(224, 22)
        Me.tsmiWPlay.Text = "&Play"
        '
        'tsmiGPlay
        '
        Me.tsmiGPlay.Image = CType(resources.GetObject("tsmiGPlay.Image"), System.Drawing.Image)
        Me.tsmiGPlay.Name = "tsmiGPlay"
        Me.tsmiGPlay.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsmiGPlay.Size = New System.Drawing.Size(224, 22)
        Me.tsmiGPlay.Text = "Play with &GoldWav"
        '
        'ViewFaxToolStripMenuItem
        '
        Me.ViewFaxToolStripMenuItem.Image = CType(resources.GetObject("ViewFaxToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ViewFaxToolStripMenuItem.Name = "ViewFaxToolStripMenuItem"
        Me.ViewFaxToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ViewFaxToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ViewFaxToolStripMenuItem.Text = "View Fa&x"
        Me.ViewFaxToolStripMenuItem.Visible = False
        '
        'tsmiProperties
        '
        Me.tsmiProperties.Image = CType(resources.GetObject("tsmiProperties.Image"), System.Drawing.Image)
        Me.tsmiProperties.Name = "tsmiProperties"
        Me.tsmiProperties.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsmiProperties.Size = New System.Drawing.Size(224, 22)
        Me.tsmiProperties.Text = "Propert&ise"
        '
        'AddToPhonebookToolStripMenuItem
        '
        Me.AddToPhonebookToolStripMenuItem.Name = "AddToPhonebookToolStripMenuItem"
        Me.AddToPhonebookToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AddToPhonebookToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AddToPhonebookToolStripMenuItem.Text = "Add to Phonbook"
        Me.AddToPhonebookToolStripMenuItem.Visible = False
        '
        'tsmiSendTo
        '
        Me.tsmiSendTo.Image = CType(resources.GetObject("tsmiSendTo.Image"), System.Drawing.Image)
        Me.tsmiSendTo.Name = "tsmiSendTo"
        Me.tsmiSendTo.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSendTo.Size = New System.Drawing.Size(224, 22)
        Me.tsmiSendTo.Text = "&Send To"
        '
        'FindTargetToolStripMenuItem
        '
        Me.FindTargetToolStripMenuItem.Image = CType(resources.GetObject("FindTargetToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FindTargetToolStripMenuItem.Name = "FindTargetToolStripMenuItem"
        Me.FindTargetToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.FindTargetToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FindTargetToolStripMenuItem.Text = "Find Tar&get"
        '
        'AddToCartableToolStripMenuItem
        '
        Me.AddToCartableToolStripMenuItem.Image = CType(resources.GetObject("AddToCartableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddToCartableToolStripMenuItem.Name = "AddToCartableToolStripMenuItem"
        Me.AddToCartableToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.AddToCartableToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AddToCartableToolStripMenuItem.Text = "Add To Cartable"
        Me.AddToCartableToolStripMenuItem.Visible = False
        '
        'LockToolStripMenuItem
        '
        Me.LockToolStripMenuItem.Image = CType(resources.GetObject("LockToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LockToolStripMenuItem.Name = "LockToolStripMenuItem"
        Me.LockToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.LockToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.LockToolStripMenuItem.Text = "Lock"
        Me.LockToolStripMenuItem.Visible = False
        '
        'UnLockToolStripMenuItem
        '
        Me.UnLockToolStripMenuItem.Image = CType(resources.GetObject("UnLockToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnLockToolStripMenuItem.Name = "UnLockToolStripMenuItem"
        Me.UnLockToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.UnLockToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.UnLockToolStripMenuItem.Text = "UnLock"
        Me.UnLockToolStripMenuItem.Visible = False
        '
        'MarkAllToolStripMenuItem
        '
        Me.MarkAllToolStripMenuItem.Image = CType(resources.GetObject("MarkAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MarkAllToolStripMenuItem.Name = "MarkAllToolStripMenuItem"
        Me.MarkAllToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.MarkAllToolStripMenuItem.Text = "Mark"
        Me.MarkAllToolStripMenuItem.Visible = False
        '
        'UnMarkAllToolStripMenuItem
        '
        Me.UnMarkAllToolStripMenuItem.Image = CType(resources.GetObject("UnMarkAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnMarkAllToolStripMenuItem.Name = "UnMarkAllToolStripMenuItem"
        Me.UnMarkAllToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.UnMarkAllToolStripMenuItem.Text = "UnMark"
        Me.UnMarkAllToolStripMenuItem.Visible = False
        '
        'ArchiveToolStripMenuItem
        '
        Me.ArchiveToolStripMenuItem.Image = CType(resources.GetObject("ArchiveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ArchiveToolStripMenuItem.Name = "ArchiveToolStripMenuItem"
        Me.ArchiveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ArchiveToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ArchiveToolStripMenuItem.Text = "Archive Selected item(s)"
        Me.ArchiveToolStripMenuItem.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Setup_wm-002.ico")
        Me.ImageList1.Images.SetKeyName(1, "Recovered_Png_88.PNG")
        '
        'frmPlayList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(301, 171)
        Me.Controls.Add(Me.lvPlayList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPlayList"
        Me.Text = "PlayList"
        Me.cmsMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvPlayList As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiWPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewFaxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToPhonebookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSendTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindTargetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToCartableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnLockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArchiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnMarkAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
