<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class regress_dess
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Grille As SourceGrid.Grid
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents image As System.Windows.Forms.PictureBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(regress_dess))
        Me.image = New System.Windows.Forms.PictureBox()
        Me.Grille = New SourceGrid.Grid()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'image
        '
        Me.image.Dock = System.Windows.Forms.DockStyle.Fill
        Me.image.Location = New System.Drawing.Point(3, 3)
        Me.image.Name = "image"
        Me.image.Size = New System.Drawing.Size(609, 144)
        Me.image.TabIndex = 0
        Me.image.TabStop = False
        '
        'Grille
        '
        Me.Grille.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grille.EnableSort = True
        Me.Grille.Location = New System.Drawing.Point(3, 153)
        Me.Grille.Name = "Grille"
        Me.Grille.OptimizeMode = SourceGrid.CellOptimizeMode.ForRows
        Me.Grille.SelectionMode = SourceGrid.GridSelectionMode.Cell
        Me.Grille.Size = New System.Drawing.Size(609, 209)
        Me.Grille.TabIndex = 1
        Me.Grille.TabStop = True
        Me.Grille.ToolTipText = ""
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.image, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Grille, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(615, 365)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'regress_dess
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(615, 365)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "regress_dess"
        Me.Text = "Regression Multilinéaire"
        CType(Me.image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
