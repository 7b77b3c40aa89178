<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S_Niveau1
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.produitA = New System.Windows.Forms.Label()
        Me.produitB = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.echange = New System.Windows.Forms.Button()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.suite = New System.Windows.Forms.Button()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 23)
        Me.Label1.Text = "Etape 2 - Inversion des pièces"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(456, 32)
        Me.Label2.Text = "Echangez une pièce entre les deux produits retenus et mesurez-les à nouveau. Reten" &
    "ez la pièce qui fait passer le bruit d'un produit à l'autre."
        '
        'produitA
        '
        Me.produitA.Location = New System.Drawing.Point(12, 78)
        Me.produitA.Name = "produitA"
        Me.produitA.Size = New System.Drawing.Size(220, 20)
        '
        'produitB
        '
        Me.produitB.Location = New System.Drawing.Point(248, 78)
        Me.produitB.Name = "produitB"
        Me.produitB.Size = New System.Drawing.Size(220, 20)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 20)
        Me.Label3.Text = "Pièce :"
        '
        'Combo1
        '
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Location = New System.Drawing.Point(110, 108)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(128, 21)
        Me.Combo1.TabIndex = 0
        '
        'echange
        '
        Me.echange.Location = New System.Drawing.Point(248, 104)
        Me.echange.Name = "echange"
        Me.echange.Size = New System.Drawing.Size(140, 28)
        Me.echange.TabIndex = 1
        Me.echange.Text = "Echanger et mesurer"
        Me.echange.UseVisualStyleBackColor = True
        '
        'GridView1
        '
        Me.GridView1.AllowUserToAddRows = False
        Me.GridView1.AllowUserToDeleteRows = False
        Me.GridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridView1.ColumnCount = 3
        Me.GridView1.Columns(0).HeaderText = "Pièce échangée"
        Me.GridView1.Location = New System.Drawing.Point(12, 142)
        Me.GridView1.Name = "GridView1"
        Me.GridView1.ReadOnly = True
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.Size = New System.Drawing.Size(376, 220)
        Me.GridView1.TabIndex = 2
        '
        'suite
        '
        Me.suite.Location = New System.Drawing.Point(396, 334)
        Me.suite.Name = "suite"
        Me.suite.Size = New System.Drawing.Size(72, 28)
        Me.suite.TabIndex = 3
        Me.suite.Text = "Suite"
        Me.suite.UseVisualStyleBackColor = True
        '
        'S_Niveau1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 374)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.produitA)
        Me.Controls.Add(Me.produitB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.echange)
        Me.Controls.Add(Me.GridView1)
        Me.Controls.Add(Me.suite)
        Me.Name = "S_Niveau1"
        Me.Text = "Inversion niveau 1"
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents produitA As Label
    Friend WithEvents produitB As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Combo1 As ComboBox
    Friend WithEvents echange As Button
    Friend WithEvents GridView1 As DataGridView
    Friend WithEvents suite As Button
End Class
