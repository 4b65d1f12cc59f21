<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.NorvivexMediaPlayerUC1 = New MelveRo.NorvivexMediaPlayerUC
        Me.SuspendLayout()
        '
        'NorvivexMediaPlayerUC1
        '
        Me.NorvivexMediaPlayerUC1.BackColor = System.Drawing.Color.Black
        Me.NorvivexMediaPlayerUC1.Dock = System.Windows.Forms.DockStyle.Top
        Me.NorvivexMediaPlayerUC1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.NorvivexMediaPlayerUC1.Location = New System.Drawing.Point(0, 0)
        Me.NorvivexMediaPlayerUC1.MaximumSize = New System.Drawing.Size(6000, 500)
        Me.NorvivexMediaPlayerUC1.MinimumSize = New System.Drawing.Size(100, 72)
        Me.NorvivexMediaPlayerUC1.Name = "NorvivexMediaPlayerUC1"
        Me.NorvivexMediaPlayerUC1.Size = New System.Drawing.Size(512, 83)
        Me.NorvivexMediaPlayerUC1.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 79)
        Me.Controls.Add(Me.NorvivexMediaPlayerUC1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "Player"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NorvivexMediaPlayerUC1 As MelveRo.NorvivexMediaPlayerUC
End Class
