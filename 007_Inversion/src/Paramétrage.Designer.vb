<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Paramétrage
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.complexité = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tirage = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        CType(Me.complexité, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 32)
        Me.Label1.Text = "Difficulté de l'exercice : nombre de caractéristiques à l'origine du bruit"
        '
        'complexité
        '
        Me.complexité.Location = New System.Drawing.Point(270, 16)
        Me.complexité.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.complexité.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.complexité.Name = "complexité"
        Me.complexité.Size = New System.Drawing.Size(50, 20)
        Me.complexité.TabIndex = 0
        Me.complexité.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(308, 32)
        Me.Label2.Text = "Un nouveau tirage remplace les 40 produits : les mesures et les choix de l'étape " &
    "1 sont effacés."
        '
        'tirage
        '
        Me.tirage.Location = New System.Drawing.Point(12, 98)
        Me.tirage.Name = "tirage"
        Me.tirage.Size = New System.Drawing.Size(140, 28)
        Me.tirage.TabIndex = 1
        Me.tirage.Text = "Nouveau tirage"
        Me.tirage.UseVisualStyleBackColor = True
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(248, 98)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(72, 28)
        Me.ok.TabIndex = 2
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'Paramétrage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 138)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.complexité)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tirage)
        Me.Controls.Add(Me.ok)
        Me.Name = "Paramétrage"
        Me.Text = "Paramétrage"
        CType(Me.complexité, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents complexité As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents tirage As Button
    Friend WithEvents ok As Button
End Class
