<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Histogramme
    Inherits System.Windows.Forms.UserControl

    'Form surcharge la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Histo = New System.Windows.Forms.PictureBox()
        CType(Me.Histo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Histo
        '
        Me.Histo.AccessibleRole = System.Windows.Forms.AccessibleRole.Cursor
        Me.Histo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Histo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Histo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Histo.Location = New System.Drawing.Point(0, 0)
        Me.Histo.Name = "Histo"
        Me.Histo.Size = New System.Drawing.Size(294, 262)
        Me.Histo.TabIndex = 2
        Me.Histo.TabStop = False
        '
        'Histogramme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Controls.Add(Me.Histo)
        Me.Name = "Histogramme"
        Me.Size = New System.Drawing.Size(294, 262)
        CType(Me.Histo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Histo As System.Windows.Forms.PictureBox
End Class
