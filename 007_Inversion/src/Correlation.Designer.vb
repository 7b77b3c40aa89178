<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Correlation
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents choixP1 As System.Windows.Forms.ComboBox
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    Public WithEvents intitulé As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Image As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Correlation))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.choixP1 = New System.Windows.Forms.ComboBox()
        Me.intitulé = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Image = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Image = CType(resources.GetObject("Command1.Image"), System.Drawing.Image)
        Me.Command1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command1.Location = New System.Drawing.Point(602, 445)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(57, 59)
        Me.Command1.TabIndex = 5
        Me.Command1.Text = "OK"
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(211, 386)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(117, 21)
        Me.Combo1.TabIndex = 2
        Me.Combo1.Text = "Pièce 01"
        '
        'choixP1
        '
        Me.choixP1.BackColor = System.Drawing.SystemColors.Window
        Me.choixP1.Cursor = System.Windows.Forms.Cursors.Default
        Me.choixP1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.choixP1.Location = New System.Drawing.Point(415, 386)
        Me.choixP1.Name = "choixP1"
        Me.choixP1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.choixP1.Size = New System.Drawing.Size(181, 21)
        Me.choixP1.TabIndex = 0
        Me.choixP1.Text = "Combo1"
        '
        'intitulé
        '
        Me.intitulé.BackColor = System.Drawing.SystemColors.Control
        Me.intitulé.Cursor = System.Windows.Forms.Cursors.Default
        Me.intitulé.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.intitulé.ForeColor = System.Drawing.SystemColors.ControlText
        Me.intitulé.Location = New System.Drawing.Point(33, 428)
        Me.intitulé.Name = "intitulé"
        Me.intitulé.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.intitulé.Size = New System.Drawing.Size(538, 33)
        Me.intitulé.TabIndex = 4
        Me.intitulé.Text = "Label3"
        Me.intitulé.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(-22, 384)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(225, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Choisir une piece"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Bruit"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Image
        '
        Me.Image.Location = New System.Drawing.Point(0, -1)
        Me.Image.Name = "Image"
        Me.Image.Size = New System.Drawing.Size(651, 434)
        Me.Image.TabIndex = 12
        Me.Image.TabStop = False
        '
        'Correlation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(658, 507)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.choixP1)
        Me.Controls.Add(Me.intitulé)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Image)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(87, 144)
        Me.Name = "Correlation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Corrélation"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
