Partial Class stat_descriptive
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents Histo As System.Windows.Forms.PictureBox
    Friend WithEvents résultat As System.Windows.Forms.GroupBox
    Friend WithEvents Moustache As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(stat_descriptive))
        Me.Histo = New System.Windows.Forms.PictureBox
        Me.résultat = New System.Windows.Forms.GroupBox
        Me.Moustache = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Histo
        '
        Me.Histo.AccessibleRole = System.Windows.Forms.AccessibleRole.Cursor
        Me.Histo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Histo.Location = New System.Drawing.Point(16, 16)
        Me.Histo.Name = "Histo"
        Me.Histo.Size = New System.Drawing.Size(300, 300)
        Me.Histo.TabIndex = 0
        Me.Histo.TabStop = False
        '
        'résultat
        '
        Me.résultat.Location = New System.Drawing.Point(336, 8)
        Me.résultat.Name = "résultat"
        Me.résultat.Size = New System.Drawing.Size(208, 456)
        Me.résultat.TabIndex = 1
        Me.résultat.TabStop = False
        Me.résultat.Text = "Résultats Statistiques"
        '
        'Moustache
        '
        Me.Moustache.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Moustache.Location = New System.Drawing.Point(16, 344)
        Me.Moustache.Name = "Moustache"
        Me.Moustache.Size = New System.Drawing.Size(300, 100)
        Me.Moustache.TabIndex = 2
        Me.Moustache.TabStop = False
        '
        'stat_descriptive
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(552, 470)
        Me.Controls.Add(Me.Moustache)
        Me.Controls.Add(Me.résultat)
        Me.Controls.Add(Me.Histo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "stat_descriptive"
        Me.Text = "stat_descriptive"
        Me.ResumeLayout(False)

    End Sub
End Class
