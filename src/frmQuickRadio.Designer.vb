<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickRadio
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuickRadio))
        Me.lstEntry = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilRadioLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.ilRadioSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.Player = New AxWMPLib.AxWindowsMediaPlayer()
        Me.butBack = New System.Windows.Forms.Button()
        Me.lblPowered = New System.Windows.Forms.Label()
        Me.butHome = New System.Windows.Forms.Button()
        Me.objLocation = New System.Windows.Forms.MenuStrip()
        Me.HomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.Player, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.objLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstEntry
        '
        Me.lstEntry.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstEntry.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEntry.FullRowSelect = True
        Me.lstEntry.LargeImageList = Me.ilRadioLarge
        Me.lstEntry.Location = New System.Drawing.Point(12, 114)
        Me.lstEntry.Name = "lstEntry"
        Me.lstEntry.Size = New System.Drawing.Size(432, 234)
        Me.lstEntry.SmallImageList = Me.ilRadioSmall
        Me.lstEntry.TabIndex = 0
        Me.lstEntry.UseCompatibleStateImageBehavior = False
        Me.lstEntry.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Stations"
        Me.ColumnHeader1.Width = 236
        '
        'ilRadioLarge
        '
        Me.ilRadioLarge.ImageStream = CType(resources.GetObject("ilRadioLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilRadioLarge.TransparentColor = System.Drawing.Color.Transparent
        Me.ilRadioLarge.Images.SetKeyName(0, "radio32.png")
        Me.ilRadioLarge.Images.SetKeyName(1, "microphone32.png")
        '
        'ilRadioSmall
        '
        Me.ilRadioSmall.ImageStream = CType(resources.GetObject("ilRadioSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilRadioSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ilRadioSmall.Images.SetKeyName(0, "radio16.png")
        Me.ilRadioSmall.Images.SetKeyName(1, "microphone16.png")
        '
        'Player
        '
        Me.Player.Enabled = True
        Me.Player.Location = New System.Drawing.Point(106, 26)
        Me.Player.Name = "Player"
        Me.Player.OcxState = CType(resources.GetObject("Player.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Player.Size = New System.Drawing.Size(338, 82)
        Me.Player.TabIndex = 1
        Me.Player.TabStop = False
        '
        'butBack
        '
        Me.butBack.Image = CType(resources.GetObject("butBack.Image"), System.Drawing.Image)
        Me.butBack.Location = New System.Drawing.Point(12, 26)
        Me.butBack.Name = "butBack"
        Me.butBack.Size = New System.Drawing.Size(41, 82)
        Me.butBack.TabIndex = 2
        Me.butBack.UseVisualStyleBackColor = True
        '
        'lblPowered
        '
        Me.lblPowered.AutoSize = True
        Me.lblPowered.Location = New System.Drawing.Point(9, 351)
        Me.lblPowered.Name = "lblPowered"
        Me.lblPowered.Size = New System.Drawing.Size(117, 13)
        Me.lblPowered.TabIndex = 3
        Me.lblPowered.Text = "Powered by RadioTime"
        '
        'butHome
        '
        Me.butHome.Image = CType(resources.GetObject("butHome.Image"), System.Drawing.Image)
        Me.butHome.Location = New System.Drawing.Point(59, 26)
        Me.butHome.Name = "butHome"
        Me.butHome.Size = New System.Drawing.Size(41, 82)
        Me.butHome.TabIndex = 4
        Me.butHome.UseVisualStyleBackColor = True
        '
        'objLocation
        '
        Me.objLocation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomeToolStripMenuItem})
        Me.objLocation.Location = New System.Drawing.Point(0, 0)
        Me.objLocation.Name = "objLocation"
        Me.objLocation.Size = New System.Drawing.Size(456, 24)
        Me.objLocation.TabIndex = 5
        Me.objLocation.Text = "MenuStrip1"
        '
        'HomeToolStripMenuItem
        '
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.HomeToolStripMenuItem.Text = "Home"
        '
        'frmQuickRadio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 367)
        Me.Controls.Add(Me.butHome)
        Me.Controls.Add(Me.lblPowered)
        Me.Controls.Add(Me.butBack)
        Me.Controls.Add(Me.Player)
        Me.Controls.Add(Me.lstEntry)
        Me.Controls.Add(Me.objLocation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.objLocation
        Me.Name = "frmQuickRadio"
        Me.Text = "Quick Radio"
        CType(Me.Player, System.ComponentModel.ISupportInitialize).EndInit()
        Me.objLocation.ResumeLayout(False)
        Me.objLocation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstEntry As System.Windows.Forms.ListView
    Friend WithEvents ilRadioLarge As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents Player As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents ilRadioSmall As System.Windows.Forms.ImageList
    Friend WithEvents butBack As System.Windows.Forms.Button
    Friend WithEvents lblPowered As System.Windows.Forms.Label
    Friend WithEvents butHome As System.Windows.Forms.Button
    Friend WithEvents objLocation As System.Windows.Forms.MenuStrip
    Friend WithEvents HomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
