<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutBox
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
        Me.Title_Lbl = New System.Windows.Forms.Label()
        Me.Version_Lbl = New System.Windows.Forms.Label()
        Me.Copyright_Lbl = New System.Windows.Forms.Label()
        Me.OK_PB = New System.Windows.Forms.Button()
        Me.LicenseAgreement_PB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Title_Lbl
        '
        Me.Title_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title_Lbl.Location = New System.Drawing.Point(12, 12)
        Me.Title_Lbl.Name = "Title_Lbl"
        Me.Title_Lbl.Size = New System.Drawing.Size(316, 20)
        Me.Title_Lbl.TabIndex = 0
        Me.Title_Lbl.Text = "Title"
        '
        'Version_Lbl
        '
        Me.Version_Lbl.Location = New System.Drawing.Point(12, 40)
        Me.Version_Lbl.Name = "Version_Lbl"
        Me.Version_Lbl.Size = New System.Drawing.Size(316, 17)
        Me.Version_Lbl.TabIndex = 1
        Me.Version_Lbl.Text = "Version"
        '
        'Copyright_Lbl
        '
        Me.Copyright_Lbl.Location = New System.Drawing.Point(12, 64)
        Me.Copyright_Lbl.Name = "Copyright_Lbl"
        Me.Copyright_Lbl.Size = New System.Drawing.Size(316, 34)
        Me.Copyright_Lbl.TabIndex = 2
        Me.Copyright_Lbl.Text = "Copyright"
        '
        'OK_PB
        '
        Me.OK_PB.Location = New System.Drawing.Point(12, 110)
        Me.OK_PB.Name = "OK_PB"
        Me.OK_PB.Size = New System.Drawing.Size(104, 25)
        Me.OK_PB.TabIndex = 3
        Me.OK_PB.Text = "OK"
        Me.OK_PB.UseVisualStyleBackColor = True
        '
        'LicenseAgreement_PB
        '
        Me.LicenseAgreement_PB.Location = New System.Drawing.Point(204, 110)
        Me.LicenseAgreement_PB.Name = "LicenseAgreement_PB"
        Me.LicenseAgreement_PB.Size = New System.Drawing.Size(124, 25)
        Me.LicenseAgreement_PB.TabIndex = 4
        Me.LicenseAgreement_PB.Text = "License Agreement"
        Me.LicenseAgreement_PB.UseVisualStyleBackColor = True
        '
        'frmAboutBox
        '
        Me.AcceptButton = Me.OK_PB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 147)
        Me.Controls.Add(Me.LicenseAgreement_PB)
        Me.Controls.Add(Me.OK_PB)
        Me.Controls.Add(Me.Copyright_Lbl)
        Me.Controls.Add(Me.Version_Lbl)
        Me.Controls.Add(Me.Title_Lbl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Title_Lbl As System.Windows.Forms.Label
    Friend WithEvents Version_Lbl As System.Windows.Forms.Label
    Friend WithEvents Copyright_Lbl As System.Windows.Forms.Label
    Friend WithEvents OK_PB As System.Windows.Forms.Button
    Friend WithEvents LicenseAgreement_PB As System.Windows.Forms.Button
End Class
