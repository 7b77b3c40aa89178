<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fen_installation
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PwdTxtBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UserTxtBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label_licence = New System.Windows.Forms.Label()
        Me.Button_new = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PwdTxtBox)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.UserTxtBox)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label_licence)
        Me.Panel1.Controls.Add(Me.Button_new)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(525, 250)
        Me.Panel1.TabIndex = 17
        '
        'PwdTxtBox
        '
        Me.PwdTxtBox.Location = New System.Drawing.Point(160, 91)
        Me.PwdTxtBox.Name = "PwdTxtBox"
        Me.PwdTxtBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PwdTxtBox.Size = New System.Drawing.Size(211, 20)
        Me.PwdTxtBox.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(67, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Password"
        '
        'UserTxtBox
        '
        Me.UserTxtBox.Location = New System.Drawing.Point(160, 45)
        Me.UserTxtBox.Name = "UserTxtBox"
        Me.UserTxtBox.Size = New System.Drawing.Size(211, 20)
        Me.UserTxtBox.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Username"
        '
        'Label_licence
        '
        Me.Label_licence.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_licence.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label_licence.Location = New System.Drawing.Point(36, 114)
        Me.Label_licence.Name = "Label_licence"
        Me.Label_licence.Size = New System.Drawing.Size(457, 13)
        Me.Label_licence.TabIndex = 1
        Me.Label_licence.Text = "    "
        '
        'Button_new
        '
        Me.Button_new.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button_new.Location = New System.Drawing.Point(160, 204)
        Me.Button_new.Name = "Button_new"
        Me.Button_new.Size = New System.Drawing.Size(175, 28)
        Me.Button_new.TabIndex = 0
        Me.Button_new.Text = "Installation Licence"
        Me.Button_new.UseVisualStyleBackColor = True
        '
        'Fen_installation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 250)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Fen_installation"
        Me.Text = "Installation de  SIMDI"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label_licence As Label
    Friend WithEvents Button_new As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents PwdTxtBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents UserTxtBox As TextBox
End Class
