<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseAgreement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenseAgreement))
        Me.LA_Txt = New System.Windows.Forms.RichTextBox()
        Me.OK_PB = New System.Windows.Forms.Button()
        Me.Print_PB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LA_Txt
        '
        Me.LA_Txt.Location = New System.Drawing.Point(3, 3)
        Me.LA_Txt.Name = "LA_Txt"
        Me.LA_Txt.ReadOnly = True
        Me.LA_Txt.Size = New System.Drawing.Size(392, 287)
        Me.LA_Txt.TabIndex = 0
        Me.LA_Txt.Text = ""
        '
        'OK_PB
        '
        Me.OK_PB.Location = New System.Drawing.Point(3, 296)
        Me.OK_PB.Name = "OK_PB"
        Me.OK_PB.Size = New System.Drawing.Size(104, 25)
        Me.OK_PB.TabIndex = 1
        Me.OK_PB.Text = "OK"
        Me.OK_PB.UseVisualStyleBackColor = True
        '
        'Print_PB
        '
        Me.Print_PB.Location = New System.Drawing.Point(291, 296)
        Me.Print_PB.Name = "Print_PB"
        Me.Print_PB.Size = New System.Drawing.Size(104, 25)
        Me.Print_PB.TabIndex = 2
        Me.Print_PB.Text = "Print"
        Me.Print_PB.UseVisualStyleBackColor = True
        '
        'frmLicenseAgreement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 327)
        Me.Controls.Add(Me.Print_PB)
        Me.Controls.Add(Me.OK_PB)
        Me.Controls.Add(Me.LA_Txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmLicenseAgreement"
        Me.Text = "License Agreement"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LA_Txt As System.Windows.Forms.RichTextBox
    Friend WithEvents OK_PB As System.Windows.Forms.Button
    Friend WithEvents Print_PB As System.Windows.Forms.Button
End Class
