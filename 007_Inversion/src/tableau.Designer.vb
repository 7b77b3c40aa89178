<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tableau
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
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.choix = New System.Windows.Forms.CheckedListBox()
        Me.regression = New System.Windows.Forms.Button()
        Me.export = New System.Windows.Forms.Button()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(720, 23)
        Me.Label1.Text = "Tableau des caractéristiques des 40 produits"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GridView1
        '
        Me.GridView1.AllowUserToAddRows = False
        Me.GridView1.AllowUserToDeleteRows = False
        Me.GridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridView1.Location = New System.Drawing.Point(12, 40)
        Me.GridView1.Name = "GridView1"
        Me.GridView1.ReadOnly = True
        Me.GridView1.RowHeadersVisible = False
        Me.GridView1.Size = New System.Drawing.Size(720, 508)
        Me.GridView1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(744, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 20)
        Me.Label2.Text = "Régresseurs à retenir :"
        '
        'choix
        '
        Me.choix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.choix.CheckOnClick = True
        Me.choix.Location = New System.Drawing.Point(744, 62)
        Me.choix.Name = "choix"
        Me.choix.Size = New System.Drawing.Size(144, 376)
        Me.choix.TabIndex = 1
        '
        'regression
        '
        Me.regression.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.regression.Location = New System.Drawing.Point(744, 452)
        Me.regression.Name = "regression"
        Me.regression.Size = New System.Drawing.Size(144, 40)
        Me.regression.TabIndex = 2
        Me.regression.Text = "Régression multilinéaire"
        Me.regression.UseVisualStyleBackColor = True
        '
        'export
        '
        Me.export.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.export.Location = New System.Drawing.Point(744, 508)
        Me.export.Name = "export"
        Me.export.Size = New System.Drawing.Size(144, 40)
        Me.export.TabIndex = 3
        Me.export.Text = "Export"
        Me.export.UseVisualStyleBackColor = True
        '
        'tableau
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.choix)
        Me.Controls.Add(Me.regression)
        Me.Controls.Add(Me.export)
        Me.Name = "tableau"
        Me.Text = "Tableau des caractéristiques"
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents GridView1 As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents choix As CheckedListBox
    Friend WithEvents regression As Button
    Friend WithEvents export As Button
End Class
