<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStructFacade
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cbFilet = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtNbreAmarrage = New System.Windows.Forms.TextBox()
        Me.txtSurfaceTotale = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAmarrage = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.chkAfficheCotes = New System.Windows.Forms.CheckBox()
        Me.chkPot3m = New System.Windows.Forms.CheckBox()
        Me.chkDiagoMaille1 = New System.Windows.Forms.CheckBox()
        Me.chkLissePied = New System.Windows.Forms.CheckBox()
        Me.chkCouvreur = New System.Windows.Forms.CheckBox()
        Me.chkDIAGOPLUS = New System.Windows.Forms.CheckBox()
        Me.cbLargeurMaille = New System.Windows.Forms.ComboBox()
        Me.lblNbreNiveauPlateaux = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblNbreMailles = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNbreAcces = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblHauteurTotale = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLongueurObtenue = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHautPlancher = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbLongueurMaillePref = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkRenforce = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLongTotale = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnAjouteMaille = New System.Windows.Forms.Button()
        Me.InsertLigneMaille = New System.Windows.Forms.Button()
        Me.GridLongMailles = New System.Windows.Forms.DataGridView()
        Me.Longueur_Maille = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Type = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Diago = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PosX = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Jonction = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.HauteurMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvDiago = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GridPlanchers = New System.Windows.Forms.DataGridView()
        Me.Niveau = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypePlancher = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Console = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PareGravois = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Hauteur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.GridLongMailles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.GridPlanchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.GroupBox10)
        Me.GroupBox3.Controls.Add(Me.cbLargeurMaille)
        Me.GroupBox3.Controls.Add(Me.lblNbreNiveauPlateaux)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.lblNbreMailles)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtNbreAcces)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.lblHauteurTotale)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.lblLongueurObtenue)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtHautPlancher)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.cbLongueurMaillePref)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.chkRenforce)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtLongTotale)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(259, 539)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Configuration générale"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbFilet)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.txtNbreAmarrage)
        Me.GroupBox4.Controls.Add(Me.txtSurfaceTotale)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtAmarrage)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 362)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(248, 110)
        Me.GroupBox4.TabIndex = 38
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Amarrage"
        '
        'cbFilet
        '
        Me.cbFilet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilet.FormattingEnabled = True
        Me.cbFilet.Items.AddRange(New Object() {"Echafaudage non recouvert d'un filet", "Echafaudage recouvert d'un filet ou paregravois", "autre (préciser ci-dessous)"})
        Me.cbFilet.Location = New System.Drawing.Point(13, 16)
        Me.cbFilet.Name = "cbFilet"
        Me.cbFilet.Size = New System.Drawing.Size(226, 21)
        Me.cbFilet.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(194, 62)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(18, 13)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "m²"
        '
        'txtNbreAmarrage
        '
        Me.txtNbreAmarrage.Location = New System.Drawing.Point(147, 78)
        Me.txtNbreAmarrage.Name = "txtNbreAmarrage"
        Me.txtNbreAmarrage.ReadOnly = True
        Me.txtNbreAmarrage.Size = New System.Drawing.Size(45, 20)
        Me.txtNbreAmarrage.TabIndex = 9
        Me.txtNbreAmarrage.Text = "0"
        Me.txtNbreAmarrage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSurfaceTotale
        '
        Me.txtSurfaceTotale.Location = New System.Drawing.Point(147, 59)
        Me.txtSurfaceTotale.Name = "txtSurfaceTotale"
        Me.txtSurfaceTotale.ReadOnly = True
        Me.txtSurfaceTotale.Size = New System.Drawing.Size(45, 20)
        Me.txtSurfaceTotale.TabIndex = 8
        Me.txtSurfaceTotale.Text = "0"
        Me.txtSurfaceTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 81)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 13)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Nombre d'amarrage"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(114, 13)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Surface de la structure"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(194, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "m²"
        '
        'txtAmarrage
        '
        Me.txtAmarrage.Location = New System.Drawing.Point(147, 40)
        Me.txtAmarrage.Name = "txtAmarrage"
        Me.txtAmarrage.Size = New System.Drawing.Size(45, 20)
        Me.txtAmarrage.TabIndex = 4
        Me.txtAmarrage.Text = "24"
        Me.txtAmarrage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "1 amarrage tous les "
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.btnValidate)
        Me.GroupBox10.Controls.Add(Me.chkAfficheCotes)
        Me.GroupBox10.Controls.Add(Me.chkPot3m)
        Me.GroupBox10.Controls.Add(Me.chkDiagoMaille1)
        Me.GroupBox10.Controls.Add(Me.chkLissePied)
        Me.GroupBox10.Controls.Add(Me.chkCouvreur)
        Me.GroupBox10.Controls.Add(Me.chkDIAGOPLUS)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 236)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(245, 126)
        Me.GroupBox10.TabIndex = 41
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Dispositions particulières"
        '
        'btnValidate
        '
        Me.btnValidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnValidate.Location = New System.Drawing.Point(179, 14)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(60, 25)
        Me.btnValidate.TabIndex = 42
        Me.btnValidate.Text = "Vérifier"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'chkAfficheCotes
        '
        Me.chkAfficheCotes.AutoSize = True
        Me.chkAfficheCotes.Checked = True
        Me.chkAfficheCotes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAfficheCotes.Location = New System.Drawing.Point(16, 103)
        Me.chkAfficheCotes.Name = "chkAfficheCotes"
        Me.chkAfficheCotes.Size = New System.Drawing.Size(107, 17)
        Me.chkAfficheCotes.TabIndex = 43
        Me.chkAfficheCotes.Text = "Afficher les côtes"
        Me.chkAfficheCotes.UseVisualStyleBackColor = True
        '
        'chkPot3m
        '
        Me.chkPot3m.AutoSize = True
        Me.chkPot3m.Location = New System.Drawing.Point(16, 70)
        Me.chkPot3m.Name = "chkPot3m"
        Me.chkPot3m.Size = New System.Drawing.Size(139, 17)
        Me.chkPot3m.TabIndex = 42
        Me.chkPot3m.Text = "Poteaux de 3m côté rue"
        Me.chkPot3m.UseVisualStyleBackColor = True
        '
        'chkDiagoMaille1
        '
        Me.chkDiagoMaille1.AutoSize = True
        Me.chkDiagoMaille1.Checked = True
        Me.chkDiagoMaille1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDiagoMaille1.Location = New System.Drawing.Point(16, 37)
        Me.chkDiagoMaille1.Name = "chkDiagoMaille1"
        Me.chkDiagoMaille1.Size = New System.Drawing.Size(151, 17)
        Me.chkDiagoMaille1.TabIndex = 41
        Me.chkDiagoMaille1.Text = "Diagonales première maille"
        Me.chkDiagoMaille1.UseVisualStyleBackColor = True
        '
        'chkLissePied
        '
        Me.chkLissePied.AutoSize = True
        Me.chkLissePied.Checked = True
        Me.chkLissePied.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLissePied.Location = New System.Drawing.Point(16, 19)
        Me.chkLissePied.Name = "chkLissePied"
        Me.chkLissePied.Size = New System.Drawing.Size(93, 17)
        Me.chkLissePied.TabIndex = 0
        Me.chkLissePied.Text = "Lisses en pied"
        Me.chkLissePied.UseVisualStyleBackColor = True
        '
        'chkCouvreur
        '
        Me.chkCouvreur.AutoSize = True
        Me.chkCouvreur.Location = New System.Drawing.Point(16, 86)
        Me.chkCouvreur.Name = "chkCouvreur"
        Me.chkCouvreur.Size = New System.Drawing.Size(183, 17)
        Me.chkCouvreur.TabIndex = 3
        Me.chkCouvreur.Text = "Garde-corps 1m50 dernier niveau"
        Me.chkCouvreur.UseVisualStyleBackColor = True
        '
        'chkDIAGOPLUS
        '
        Me.chkDIAGOPLUS.AutoSize = True
        Me.chkDIAGOPLUS.Location = New System.Drawing.Point(16, 54)
        Me.chkDIAGOPLUS.Name = "chkDIAGOPLUS"
        Me.chkDIAGOPLUS.Size = New System.Drawing.Size(143, 17)
        Me.chkDIAGOPLUS.TabIndex = 40
        Me.chkDIAGOPLUS.Text = "Diagonales 1 maille sur 2"
        Me.chkDIAGOPLUS.UseVisualStyleBackColor = True
        '
        'cbLargeurMaille
        '
        Me.cbLargeurMaille.BackColor = System.Drawing.Color.Yellow
        Me.cbLargeurMaille.FormattingEnabled = True
        Me.cbLargeurMaille.Location = New System.Drawing.Point(165, 137)
        Me.cbLargeurMaille.Name = "cbLargeurMaille"
        Me.cbLargeurMaille.Size = New System.Drawing.Size(86, 21)
        Me.cbLargeurMaille.TabIndex = 4
        '
        'lblNbreNiveauPlateaux
        '
        Me.lblNbreNiveauPlateaux.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNbreNiveauPlateaux.Location = New System.Drawing.Point(162, 187)
        Me.lblNbreNiveauPlateaux.Name = "lblNbreNiveauPlateaux"
        Me.lblNbreNiveauPlateaux.Size = New System.Drawing.Size(89, 21)
        Me.lblNbreNiveauPlateaux.TabIndex = 37
        Me.lblNbreNiveauPlateaux.Text = "0"
        Me.lblNbreNiveauPlateaux.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(21, 188)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Niveaux de planchers"
        '
        'lblNbreMailles
        '
        Me.lblNbreMailles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNbreMailles.Location = New System.Drawing.Point(166, 85)
        Me.lblNbreMailles.Name = "lblNbreMailles"
        Me.lblNbreMailles.Size = New System.Drawing.Size(85, 20)
        Me.lblNbreMailles.TabIndex = 35
        Me.lblNbreMailles.Text = "0"
        Me.lblNbreMailles.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Nombre de mailles"
        '
        'txtNbreAcces
        '
        Me.txtNbreAcces.BackColor = System.Drawing.Color.Yellow
        Me.txtNbreAcces.Location = New System.Drawing.Point(165, 111)
        Me.txtNbreAcces.Name = "txtNbreAcces"
        Me.txtNbreAcces.Size = New System.Drawing.Size(86, 20)
        Me.txtNbreAcces.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Nombre d'accès"
        '
        'lblHauteurTotale
        '
        Me.lblHauteurTotale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHauteurTotale.Location = New System.Drawing.Point(162, 212)
        Me.lblHauteurTotale.Name = "lblHauteurTotale"
        Me.lblHauteurTotale.Size = New System.Drawing.Size(89, 21)
        Me.lblHauteurTotale.TabIndex = 28
        Me.lblHauteurTotale.Text = "0"
        Me.lblHauteurTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(21, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 20)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Ht structure côté ext. (m)"
        '
        'lblLongueurObtenue
        '
        Me.lblLongueurObtenue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLongueurObtenue.Location = New System.Drawing.Point(165, 40)
        Me.lblLongueurObtenue.Name = "lblLongueurObtenue"
        Me.lblLongueurObtenue.Size = New System.Drawing.Size(86, 21)
        Me.lblLongueurObtenue.TabIndex = 25
        Me.lblLongueurObtenue.Text = "0"
        Me.lblLongueurObtenue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Longueur obtenue (m)"
        '
        'txtHautPlancher
        '
        Me.txtHautPlancher.BackColor = System.Drawing.Color.Yellow
        Me.txtHautPlancher.Location = New System.Drawing.Point(163, 164)
        Me.txtHautPlancher.Name = "txtHautPlancher"
        Me.txtHautPlancher.Size = New System.Drawing.Size(88, 20)
        Me.txtHautPlancher.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Hauteur dernier plancher (m)"
        '
        'cbLongueurMaillePref
        '
        Me.cbLongueurMaillePref.BackColor = System.Drawing.Color.Yellow
        Me.cbLongueurMaillePref.FormattingEnabled = True
        Me.cbLongueurMaillePref.Items.AddRange(New Object() {"1m50", "2m00", "2m50", "3m00"})
        Me.cbLongueurMaillePref.Location = New System.Drawing.Point(166, 64)
        Me.cbLongueurMaillePref.Name = "cbLongueurMaillePref"
        Me.cbLongueurMaillePref.Size = New System.Drawing.Size(85, 21)
        Me.cbLongueurMaillePref.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Longueur Maille Préférée (m)"
        '
        'chkRenforce
        '
        Me.chkRenforce.AutoSize = True
        Me.chkRenforce.Enabled = False
        Me.chkRenforce.Location = New System.Drawing.Point(65, 139)
        Me.chkRenforce.Name = "chkRenforce"
        Me.chkRenforce.Size = New System.Drawing.Size(76, 17)
        Me.chkRenforce.TabIndex = 4
        Me.chkRenforce.Text = "Renforcée"
        Me.chkRenforce.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Largeur"
        '
        'txtLongTotale
        '
        Me.txtLongTotale.BackColor = System.Drawing.Color.Yellow
        Me.txtLongTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtLongTotale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLongTotale.Location = New System.Drawing.Point(165, 19)
        Me.txtLongTotale.Name = "txtLongTotale"
        Me.txtLongTotale.Size = New System.Drawing.Size(86, 20)
        Me.txtLongTotale.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Longueur totale (m)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.SplitContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(268, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 539)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Détail de la structure"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.btnAjouteMaille)
        Me.GroupBox8.Controls.Add(Me.InsertLigneMaille)
        Me.GroupBox8.Controls.Add(Me.GridLongMailles)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox8.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(775, 243)
        Me.GroupBox8.TabIndex = 24
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Répartition des mailles"
        '
        'btnAjouteMaille
        '
        Me.btnAjouteMaille.Location = New System.Drawing.Point(370, 79)
        Me.btnAjouteMaille.Name = "btnAjouteMaille"
        Me.btnAjouteMaille.Size = New System.Drawing.Size(94, 54)
        Me.btnAjouteMaille.TabIndex = 24
        Me.btnAjouteMaille.Text = "Ajouter Maille" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(à la fin)"
        Me.btnAjouteMaille.UseVisualStyleBackColor = True
        '
        'InsertLigneMaille
        '
        Me.InsertLigneMaille.Location = New System.Drawing.Point(370, 19)
        Me.InsertLigneMaille.Name = "InsertLigneMaille"
        Me.InsertLigneMaille.Size = New System.Drawing.Size(94, 54)
        Me.InsertLigneMaille.TabIndex = 23
        Me.InsertLigneMaille.Text = "Insérer Maille" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(avant celle sélectionnée)"
        Me.InsertLigneMaille.UseVisualStyleBackColor = True
        '
        'GridLongMailles
        '
        Me.GridLongMailles.AllowUserToAddRows = False
        Me.GridLongMailles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GridLongMailles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridLongMailles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Longueur_Maille, Me.Nombre, Me.Type, Me.Index, Me.Diago, Me.PosX, Me.Jonction, Me.HauteurMax, Me.InvDiago})
        Me.GridLongMailles.Location = New System.Drawing.Point(6, 19)
        Me.GridLongMailles.Name = "GridLongMailles"
        Me.GridLongMailles.Size = New System.Drawing.Size(358, 218)
        Me.GridLongMailles.TabIndex = 22
        '
        'Longueur_Maille
        '
        Me.Longueur_Maille.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Longueur_Maille.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Longueur_Maille.HeaderText = "Longueur Maille"
        Me.Longueur_Maille.Items.AddRange(New Object() {"0m70", "1m00", "1m50", "2m00", "2m50", "3m00"})
        Me.Longueur_Maille.Name = "Longueur_Maille"
        Me.Longueur_Maille.Width = 79
        '
        'Nombre
        '
        Me.Nombre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Nombre.DefaultCellStyle = DataGridViewCellStyle1
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        Me.Nombre.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Nombre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nombre.Width = 50
        '
        'Type
        '
        Me.Type.HeaderText = "Type"
        Me.Type.Items.AddRange(New Object() {"Travail", "Accès"})
        Me.Type.Name = "Type"
        Me.Type.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Index
        '
        Me.Index.HeaderText = "Index"
        Me.Index.Name = "Index"
        Me.Index.Visible = False
        '
        'Diago
        '
        Me.Diago.HeaderText = "Diago"
        Me.Diago.Name = "Diago"
        Me.Diago.Visible = False
        '
        'PosX
        '
        Me.PosX.HeaderText = "PosX"
        Me.PosX.Name = "PosX"
        Me.PosX.Visible = False
        '
        'Jonction
        '
        Me.Jonction.HeaderText = "Jonction"
        Me.Jonction.Name = "Jonction"
        Me.Jonction.Visible = False
        '
        'HauteurMax
        '
        Me.HauteurMax.HeaderText = "HauteurMax"
        Me.HauteurMax.Name = "HauteurMax"
        Me.HauteurMax.Visible = False
        '
        'InvDiago
        '
        Me.InvDiago.HeaderText = "Inv. Diago"
        Me.InvDiago.Name = "InvDiago"
        Me.InvDiago.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox8)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox9)
        Me.SplitContainer1.Size = New System.Drawing.Size(775, 520)
        Me.SplitContainer1.SplitterDistance = 243
        Me.SplitContainer1.TabIndex = 26
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GridPlanchers)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(775, 273)
        Me.GroupBox9.TabIndex = 25
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Répartition des planchers"
        '
        'GridPlanchers
        '
        Me.GridPlanchers.AllowUserToAddRows = False
        Me.GridPlanchers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridPlanchers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Niveau, Me.TypePlancher, Me.Console, Me.PareGravois, Me.Hauteur})
        Me.GridPlanchers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridPlanchers.Location = New System.Drawing.Point(3, 16)
        Me.GridPlanchers.Name = "GridPlanchers"
        Me.GridPlanchers.Size = New System.Drawing.Size(769, 254)
        Me.GridPlanchers.TabIndex = 22
        '
        'Niveau
        '
        Me.Niveau.HeaderText = "Niveau (m)"
        Me.Niveau.Name = "Niveau"
        Me.Niveau.Width = 50
        '
        'TypePlancher
        '
        Me.TypePlancher.HeaderText = "Type"
        Me.TypePlancher.Items.AddRange(New Object() {"Complet", "Accès Seul", "Accès Seul + Diago H"})
        Me.TypePlancher.Name = "TypePlancher"
        '
        'Console
        '
        Me.Console.HeaderText = "Console"
        Me.Console.Items.AddRange(New Object() {"Sans", "0m30", "0m70", "1m00"})
        Me.Console.Name = "Console"
        Me.Console.Width = 120
        '
        'PareGravois
        '
        Me.PareGravois.HeaderText = "Pare Gravois"
        Me.PareGravois.Name = "PareGravois"
        Me.PareGravois.Width = 50
        '
        'Hauteur
        '
        Me.Hauteur.HeaderText = "Hauteur"
        Me.Hauteur.Name = "Hauteur"
        Me.Hauteur.Visible = False
        '
        'ucStructFacade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "ucStructFacade"
        Me.Size = New System.Drawing.Size(1052, 544)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.GridLongMailles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.GridPlanchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbFilet As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtNbreAmarrage As System.Windows.Forms.TextBox
    Friend WithEvents txtSurfaceTotale As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtAmarrage As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPot3m As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiagoMaille1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLissePied As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIAGOPLUS As System.Windows.Forms.CheckBox
    Friend WithEvents cbLargeurMaille As System.Windows.Forms.ComboBox
    Friend WithEvents lblNbreNiveauPlateaux As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblNbreMailles As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNbreAcces As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHauteurTotale As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLongueurObtenue As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHautPlancher As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbLongueurMaillePref As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkRenforce As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLongTotale As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCouvreur As System.Windows.Forms.CheckBox
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents InsertLigneMaille As System.Windows.Forms.Button
    Friend WithEvents GridLongMailles As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GridPlanchers As System.Windows.Forms.DataGridView
    Friend WithEvents btnAjouteMaille As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkAfficheCotes As System.Windows.Forms.CheckBox
    Friend WithEvents Niveau As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypePlancher As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Console As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PareGravois As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Hauteur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Longueur_Maille As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Diago As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PosX As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Jonction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents HauteurMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvDiago As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
