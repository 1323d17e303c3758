<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Clock_Grp = New System.Windows.Forms.GroupBox
        Me.CopyOTP_PB = New System.Windows.Forms.Button
        Me.OTP_Txt = New System.Windows.Forms.TextBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.AddSite = New System.Windows.Forms.ToolStripButton
        Me.UpdateSite = New System.Windows.Forms.ToolStripButton
        Me.RemoveSite = New System.Windows.Forms.ToolStripButton
        Me.OpenSiteURL = New System.Windows.Forms.ToolStripButton
        Me.PBar = New System.Windows.Forms.ProgressBar
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Sites_Lst = New System.Windows.Forms.ListView
        Me.SmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Clock_Grp.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Clock_Grp
        '
        Me.Clock_Grp.Controls.Add(Me.CopyOTP_PB)
        Me.Clock_Grp.Controls.Add(Me.OTP_Txt)
        Me.Clock_Grp.Location = New System.Drawing.Point(12, 52)
        Me.Clock_Grp.Name = "Clock_Grp"
        Me.Clock_Grp.Size = New System.Drawing.Size(131, 102)
        Me.Clock_Grp.TabIndex = 1
        Me.Clock_Grp.TabStop = False
        Me.Clock_Grp.Text = "Clock"
        '
        'CopyOTP_PB
        '
        Me.CopyOTP_PB.Location = New System.Drawing.Point(15, 70)
        Me.CopyOTP_PB.Name = "CopyOTP_PB"
        Me.CopyOTP_PB.Size = New System.Drawing.Size(104, 23)
        Me.CopyOTP_PB.TabIndex = 1
        Me.CopyOTP_PB.Text = "Copy OTP"
        Me.CopyOTP_PB.UseVisualStyleBackColor = True
        '
        'OTP_Txt
        '
        Me.OTP_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OTP_Txt.Location = New System.Drawing.Point(15, 19)
        Me.OTP_Txt.Name = "OTP_Txt"
        Me.OTP_Txt.ReadOnly = True
        Me.OTP_Txt.Size = New System.Drawing.Size(104, 31)
        Me.OTP_Txt.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(309, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddSite, Me.UpdateSite, Me.RemoveSite, Me.OpenSiteURL})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(309, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'AddSite
        '
        Me.AddSite.Image = CType(resources.GetObject("AddSite.Image"), System.Drawing.Image)
        Me.AddSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddSite.Name = "AddSite"
        Me.AddSite.Size = New System.Drawing.Size(46, 22)
        Me.AddSite.Text = "Add"
        Me.AddSite.ToolTipText = "Add Site Account"
        '
        'UpdateSite
        '
        Me.UpdateSite.Image = CType(resources.GetObject("UpdateSite.Image"), System.Drawing.Image)
        Me.UpdateSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateSite.Name = "UpdateSite"
        Me.UpdateSite.Size = New System.Drawing.Size(62, 22)
        Me.UpdateSite.Text = "Update"
        Me.UpdateSite.ToolTipText = "Update Site Details"
        '
        'RemoveSite
        '
        Me.RemoveSite.Image = CType(resources.GetObject("RemoveSite.Image"), System.Drawing.Image)
        Me.RemoveSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveSite.Name = "RemoveSite"
        Me.RemoveSite.Size = New System.Drawing.Size(66, 22)
        Me.RemoveSite.Text = "Remove"
        Me.RemoveSite.ToolTipText = "Remove account"
        '
        'OpenSiteURL
        '
        Me.OpenSiteURL.Image = CType(resources.GetObject("OpenSiteURL.Image"), System.Drawing.Image)
        Me.OpenSiteURL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenSiteURL.Name = "OpenSiteURL"
        Me.OpenSiteURL.Size = New System.Drawing.Size(46, 22)
        Me.OpenSiteURL.Text = "URL"
        Me.OpenSiteURL.ToolTipText = "Open Site URL"
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(12, 268)
        Me.PBar.Maximum = 59
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(285, 18)
        Me.PBar.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(165, 58)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(132, 93)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Sites_Lst
        '
        Me.Sites_Lst.FullRowSelect = True
        Me.Sites_Lst.GridLines = True
        Me.Sites_Lst.HideSelection = False
        Me.Sites_Lst.Location = New System.Drawing.Point(12, 160)
        Me.Sites_Lst.MultiSelect = False
        Me.Sites_Lst.Name = "Sites_Lst"
        Me.Sites_Lst.Size = New System.Drawing.Size(285, 102)
        Me.Sites_Lst.SmallImageList = Me.SmallIcons
        Me.Sites_Lst.TabIndex = 7
        Me.Sites_Lst.UseCompatibleStateImageBehavior = False
        Me.Sites_Lst.View = System.Windows.Forms.View.Details
        '
        'SmallIcons
        '
        Me.SmallIcons.ImageStream = CType(resources.GetObject("SmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallIcons.Images.SetKeyName(0, "GLOBE3.ICO")
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 294)
        Me.Controls.Add(Me.Sites_Lst)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Clock_Grp)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "CAT Windows Soft Token"
        Me.Clock_Grp.ResumeLayout(False)
        Me.Clock_Grp.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Clock_Grp As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents OTP_Txt As System.Windows.Forms.TextBox
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents AddSite As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Sites_Lst As System.Windows.Forms.ListView
    Friend WithEvents SmallIcons As System.Windows.Forms.ImageList
    Friend WithEvents RemoveSite As System.Windows.Forms.ToolStripButton
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenSiteURL As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateSite As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyOTP_PB As System.Windows.Forms.Button

End Class
