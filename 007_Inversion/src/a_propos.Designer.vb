<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class a_propos
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents aprop As System.Windows.Forms.Button
    Public WithEvents Apropos As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(a_propos))
        Me.aprop = New System.Windows.Forms.Button()
        Me.Apropos = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'aprop
        '
        Me.aprop.BackColor = System.Drawing.SystemColors.Control
        Me.aprop.Cursor = System.Windows.Forms.Cursors.Default
        Me.aprop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aprop.Image = CType(resources.GetObject("aprop.Image"), System.Drawing.Image)
        Me.aprop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.aprop.Location = New System.Drawing.Point(276, 66)
        Me.aprop.Name = "aprop"
        Me.aprop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.aprop.Size = New System.Drawing.Size(57, 56)
        Me.aprop.TabIndex = 5
        Me.aprop.Text = "OK"
        Me.aprop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.aprop.UseVisualStyleBackColor = False
        '
        'Apropos
        '
        Me.Apropos.BackColor = System.Drawing.SystemColors.Control
        Me.Apropos.Cursor = System.Windows.Forms.Cursors.Default
        Me.Apropos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Apropos.Location = New System.Drawing.Point(12, 18)
        Me.Apropos.Name = "Apropos"
        Me.Apropos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Apropos.Size = New System.Drawing.Size(278, 21)
        Me.Apropos.TabIndex = 4
        Me.Apropos.Text = "BRIRENEX Suite Six Sigma 2013 - Inversion de Shainin"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(248, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Développement Jean DUPONT"
        '
        'a_propos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 130)
        Me.Controls.Add(Me.aprop)
        Me.Controls.Add(Me.Apropos)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "a_propos"
        Me.Text = "A propos"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
