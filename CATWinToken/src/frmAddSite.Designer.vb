<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSite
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddSite))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbChallengeResponse = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.URL_Txt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SD_Txt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UserID_Txt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WebSite_Txt = New System.Windows.Forms.TextBox()
        Me.Save_PB = New System.Windows.Forms.Button()
        Me.Exit_PB = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbOTP = New System.Windows.Forms.RadioButton()
        Me.rbFixed = New System.Windows.Forms.RadioButton()
        Me.rbNOTP = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.rbNOTP)
        Me.GroupBox2.Controls.Add(Me.rbFixed)
        Me.GroupBox2.Controls.Add(Me.rbOTP)
        Me.GroupBox2.Controls.Add(Me.pbChallengeResponse)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.URL_Txt)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.SD_Txt)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.UserID_Txt)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.WebSite_Txt)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(316, 168)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Site Details"
        '
        'pbChallengeResponse
        '
        Me.pbChallengeResponse.Location = New System.Drawing.Point(210, 104)
        Me.pbChallengeResponse.Name = "pbChallengeResponse"
        Me.pbChallengeResponse.Size = New System.Drawing.Size(95, 24)
        Me.pbChallengeResponse.TabIndex = 8
        Me.pbChallengeResponse.Text = "C / R"
        Me.ToolTip1.SetToolTip(Me.pbChallengeResponse, "Open the Challenge / Response fom for a secured entry of the Secret Data")
        Me.pbChallengeResponse.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Web Site URL"
        '
        'URL_Txt
        '
        Me.URL_Txt.Location = New System.Drawing.Point(15, 76)
        Me.URL_Txt.Name = "URL_Txt"
        Me.URL_Txt.Size = New System.Drawing.Size(189, 20)
        Me.URL_Txt.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(207, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Site Secret Data"
        '
        'SD_Txt
        '
        Me.SD_Txt.Location = New System.Drawing.Point(210, 76)
        Me.SD_Txt.Name = "SD_Txt"
        Me.SD_Txt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SD_Txt.Size = New System.Drawing.Size(95, 20)
        Me.SD_Txt.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(207, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "User ID"
        '
        'UserID_Txt
        '
        Me.UserID_Txt.Location = New System.Drawing.Point(210, 35)
        Me.UserID_Txt.Name = "UserID_Txt"
        Me.UserID_Txt.Size = New System.Drawing.Size(95, 20)
        Me.UserID_Txt.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Web site title"
        '
        'WebSite_Txt
        '
        Me.WebSite_Txt.Location = New System.Drawing.Point(15, 35)
        Me.WebSite_Txt.Name = "WebSite_Txt"
        Me.WebSite_Txt.Size = New System.Drawing.Size(189, 20)
        Me.WebSite_Txt.TabIndex = 0
        '
        'Save_PB
        '
        Me.Save_PB.Location = New System.Drawing.Point(12, 200)
        Me.Save_PB.Name = "Save_PB"
        Me.Save_PB.Size = New System.Drawing.Size(101, 25)
        Me.Save_PB.TabIndex = 6
        Me.Save_PB.Text = "Save && Continue"
        Me.Save_PB.UseVisualStyleBackColor = True
        '
        'Exit_PB
        '
        Me.Exit_PB.Location = New System.Drawing.Point(123, 200)
        Me.Exit_PB.Name = "Exit_PB"
        Me.Exit_PB.Size = New System.Drawing.Size(92, 25)
        Me.Exit_PB.TabIndex = 7
        Me.Exit_PB.Text = "Exit"
        Me.Exit_PB.UseVisualStyleBackColor = True
        '
        'rbOTP
        '
        Me.rbOTP.AutoSize = True
        Me.rbOTP.Checked = True
        Me.rbOTP.Location = New System.Drawing.Point(15, 137)
        Me.rbOTP.Name = "rbOTP"
        Me.rbOTP.Size = New System.Drawing.Size(47, 17)
        Me.rbOTP.TabIndex = 9
        Me.rbOTP.TabStop = True
        Me.rbOTP.Text = "OTP"
        Me.ToolTip1.SetToolTip(Me.rbOTP, "Alphanumeric OTP")
        Me.rbOTP.UseVisualStyleBackColor = True
        '
        'rbFixed
        '
        Me.rbFixed.AutoSize = True
        Me.rbFixed.Location = New System.Drawing.Point(69, 137)
        Me.rbFixed.Name = "rbFixed"
        Me.rbFixed.Size = New System.Drawing.Size(50, 17)
        Me.rbFixed.TabIndex = 10
        Me.rbFixed.Text = "Fixed"
        Me.ToolTip1.SetToolTip(Me.rbFixed, "Fixed Password")
        Me.rbFixed.UseVisualStyleBackColor = True
        '
        'rbNOTP
        '
        Me.rbNOTP.AutoSize = True
        Me.rbNOTP.Location = New System.Drawing.Point(126, 137)
        Me.rbNOTP.Name = "rbNOTP"
        Me.rbNOTP.Size = New System.Drawing.Size(55, 17)
        Me.rbNOTP.TabIndex = 11
        Me.rbNOTP.Text = "NOTP"
        Me.ToolTip1.SetToolTip(Me.rbNOTP, "Numeric OTP")
        Me.rbNOTP.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Password Type:"
        '
        'frmAddSite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 237)
        Me.Controls.Add(Me.Exit_PB)
        Me.Controls.Add(Me.Save_PB)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmAddSite"
        Me.Text = "Add new Site"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents URL_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SD_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UserID_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WebSite_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Save_PB As System.Windows.Forms.Button
    Friend WithEvents Exit_PB As System.Windows.Forms.Button
    Friend WithEvents pbChallengeResponse As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbNOTP As System.Windows.Forms.RadioButton
    Friend WithEvents rbFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rbOTP As System.Windows.Forms.RadioButton
End Class
