<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cherche_les_extremes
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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cherche_les_extremes))
        Me.Mesure = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.suite = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ParamétrageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SéquenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InversionNiveau1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InversionNiveau2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableauDesCaractéristiquesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrélationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseEnSituationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AProposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridView1 = New System.Windows.Forms.DataGridView()
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.images = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sélection = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.valider = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LicenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Mesure
        '
        Me.Mesure.Image = CType(resources.GetObject("Mesure.Image"), System.Drawing.Image)
        Me.Mesure.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Mesure.Location = New System.Drawing.Point(9, 336)
        Me.Mesure.Name = "Mesure"
        Me.Mesure.Size = New System.Drawing.Size(144, 58)
        Me.Mesure.TabIndex = 45
        Me.Mesure.Text = "Mesure de 40 produits"
        Me.Mesure.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Mesure.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 194)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(144, 127)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'suite
        '
        Me.suite.BackColor = System.Drawing.SystemColors.Control
        Me.suite.Cursor = System.Windows.Forms.Cursors.Default
        Me.suite.Enabled = False
        Me.suite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.suite.Image = CType(resources.GetObject("suite.Image"), System.Drawing.Image)
        Me.suite.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.suite.Location = New System.Drawing.Point(468, 440)
        Me.suite.Name = "suite"
        Me.suite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.suite.Size = New System.Drawing.Size(89, 57)
        Me.suite.TabIndex = 42
        Me.suite.Text = "Suite"
        Me.suite.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.suite.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(454, 269)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(128, 89)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "Retenez deux produits pour faire le test d'inversion et valider pour passer à l'ét" &
    "ape d'inversion"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(144, 81)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "Vous devez trouver l'élément du produit qui est à la source d'un bruit parasite da" &
    "ns le produit"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(12, 411)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(144, 54)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Cliquer sur le bouton pour mesurer le bruit en dB"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(133, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(332, 23)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Etape 1 - Choix des produits extrêmes"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParamétrageToolStripMenuItem, Me.SéquenceToolStripMenuItem, Me.MiseEnSituationToolStripMenuItem, Me.AProposToolStripMenuItem, Me.LicenceToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(582, 24)
        Me.MenuStrip1.TabIndex = 46
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ParamétrageToolStripMenuItem
        '
        Me.ParamétrageToolStripMenuItem.Name = "ParamétrageToolStripMenuItem"
        Me.ParamétrageToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.ParamétrageToolStripMenuItem.Text = "Paramétrage"
        '
        'SéquenceToolStripMenuItem
        '
        Me.SéquenceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InversionNiveau1ToolStripMenuItem, Me.InversionNiveau2ToolStripMenuItem, Me.TableauDesCaractéristiquesToolStripMenuItem, Me.CorrélationToolStripMenuItem})
        Me.SéquenceToolStripMenuItem.Name = "SéquenceToolStripMenuItem"
        Me.SéquenceToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.SéquenceToolStripMenuItem.Text = "Séquence"
        '
        'InversionNiveau1ToolStripMenuItem
        '
        Me.InversionNiveau1ToolStripMenuItem.Name = "InversionNiveau1ToolStripMenuItem"
        Me.InversionNiveau1ToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.InversionNiveau1ToolStripMenuItem.Text = "Inversion niveau 1"
        '
        'InversionNiveau2ToolStripMenuItem
        '
        Me.InversionNiveau2ToolStripMenuItem.Name = "InversionNiveau2ToolStripMenuItem"
        Me.InversionNiveau2ToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.InversionNiveau2ToolStripMenuItem.Text = "Inversion niveau 2"
        '
        'TableauDesCaractéristiquesToolStripMenuItem
        '
        Me.TableauDesCaractéristiquesToolStripMenuItem.Name = "TableauDesCaractéristiquesToolStripMenuItem"
        Me.TableauDesCaractéristiquesToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.TableauDesCaractéristiquesToolStripMenuItem.Text = "Tableau des caractéristiques"
        '
        'CorrélationToolStripMenuItem
        '
        Me.CorrélationToolStripMenuItem.Name = "CorrélationToolStripMenuItem"
        Me.CorrélationToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.CorrélationToolStripMenuItem.Text = "Corrélation"
        '
        'MiseEnSituationToolStripMenuItem
        '
        Me.MiseEnSituationToolStripMenuItem.Name = "MiseEnSituationToolStripMenuItem"
        Me.MiseEnSituationToolStripMenuItem.Size = New System.Drawing.Size(109, 20)
        Me.MiseEnSituationToolStripMenuItem.Text = "Mise en situation"
        '
        'AProposToolStripMenuItem
        '
        Me.AProposToolStripMenuItem.Name = "AProposToolStripMenuItem"
        Me.AProposToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.AProposToolStripMenuItem.Text = "A propos"
        '
        'GridView1
        '
        Me.GridView1.AllowUserToAddRows = False
        Me.GridView1.AllowUserToDeleteRows = False
        Me.GridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Num, Me.images, Me.DB, Me.Sélection})
        Me.GridView1.Location = New System.Drawing.Point(162, 50)
        Me.GridView1.Name = "GridView1"
        Me.GridView1.Size = New System.Drawing.Size(286, 509)
        Me.GridView1.TabIndex = 47
        '
        'Num
        '
        Me.Num.Frozen = True
        Me.Num.HeaderText = "N°"
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Num.Width = 30
        '
        'images
        '
        Me.images.Frozen = True
        Me.images.HeaderText = ""
        Me.images.Name = "images"
        Me.images.ReadOnly = True
        Me.images.Width = 50
        '
        'DB
        '
        Me.DB.HeaderText = "Bruit (DB)"
        Me.DB.Name = "DB"
        Me.DB.ReadOnly = True
        Me.DB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Sélection
        '
        Me.Sélection.HeaderText = "Sélection"
        Me.Sélection.Name = "Sélection"
        Me.Sélection.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sélection.Width = 70
        '
        'valider
        '
        Me.valider.Image = CType(resources.GetObject("valider.Image"), System.Drawing.Image)
        Me.valider.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.valider.Location = New System.Drawing.Point(468, 370)
        Me.valider.Name = "valider"
        Me.valider.Size = New System.Drawing.Size(89, 39)
        Me.valider.TabIndex = 45
        Me.valider.Text = "Valider"
        Me.valider.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.valider.UseVisualStyleBackColor = True
        '
        'LicenceToolStripMenuItem
        '
        Me.LicenceToolStripMenuItem.Name = "LicenceToolStripMenuItem"
        Me.LicenceToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.LicenceToolStripMenuItem.Text = "Licence"
        '
        'Cherche_les_extremes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 562)
        Me.Controls.Add(Me.GridView1)
        Me.Controls.Add(Me.valider)
        Me.Controls.Add(Me.Mesure)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.suite)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Cherche_les_extremes"
        Me.Text = "Test d'inversion de Shainin"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Mesure As Button
    Friend WithEvents PictureBox1 As PictureBox
    Public WithEvents suite As Button
    Public WithEvents Label14 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label1 As Label
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ParamétrageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GridView1 As DataGridView
    Friend WithEvents valider As Button
    Friend WithEvents SéquenceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InversionNiveau1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InversionNiveau2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TableauDesCaractéristiquesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CorrélationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MiseEnSituationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Num As DataGridViewTextBoxColumn
    Friend WithEvents images As DataGridViewImageColumn
    Friend WithEvents DB As DataGridViewTextBoxColumn
    Friend WithEvents Sélection As DataGridViewCheckBoxColumn
    Friend WithEvents LicenceToolStripMenuItem As ToolStripMenuItem
End Class
