<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDefaut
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

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblModele = New System.Windows.Forms.Label()
        Me.cbModele = New System.Windows.Forms.ComboBox()
        Me.lblPlateau = New System.Windows.Forms.Label()
        Me.cbPlateau = New System.Windows.Forms.ComboBox()
        Me.lblMailleBase = New System.Windows.Forms.Label()
        Me.cbMailleBase = New System.Windows.Forms.ComboBox()
        Me.lblGCExt = New System.Windows.Forms.Label()
        Me.cbGCExt = New System.Windows.Forms.ComboBox()
        Me.lblPLExt = New System.Windows.Forms.Label()
        Me.cbPLExt = New System.Windows.Forms.ComboBox()
        Me.lblGCInt = New System.Windows.Forms.Label()
        Me.cbGCInt = New System.Windows.Forms.ComboBox()
        Me.lblPLInt = New System.Windows.Forms.Label()
        Me.cbPLInt = New System.Windows.Forms.ComboBox()
        Me.lblGCAbout = New System.Windows.Forms.Label()
        Me.cbGCAbout = New System.Windows.Forms.ComboBox()
        Me.lblPLAbout = New System.Windows.Forms.Label()
        Me.cbPLAbout = New System.Windows.Forms.ComboBox()
        Me.lblLargeur = New System.Windows.Forms.Label()
        Me.cbLargeur = New System.Windows.Forms.ComboBox()
        Me.lblLongueur = New System.Windows.Forms.Label()
        Me.cbLongueur = New System.Windows.Forms.ComboBox()
        Me.chkLissePied = New System.Windows.Forms.CheckBox()
        Me.chkDIAGOPLUS = New System.Windows.Forms.CheckBox()
        Me.chkDiagoMaille1 = New System.Windows.Forms.CheckBox()
        Me.chkCouvreur = New System.Windows.Forms.CheckBox()
        Me.chkPot3m = New System.Windows.Forms.CheckBox()
        Me.lblDevisFolder = New System.Windows.Forms.Label()
        Me.txtDevisFolder = New System.Windows.Forms.TextBox()
        Me.lblModeleXLS = New System.Windows.Forms.Label()
        Me.txtModeleXLS = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblModele
        '
        Me.lblModele.AutoSize = True
        Me.lblModele.Location = New System.Drawing.Point(12, 18)
        Me.lblModele.Name = "lblModele"
        Me.lblModele.Size = New System.Drawing.Size(150, 13)
        Me.lblModele.TabIndex = 0
        Me.lblModele.Text = "Modèle de matériel"
        '
        'cbModele
        '
        Me.cbModele.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbModele.FormattingEnabled = True
        Me.cbModele.Location = New System.Drawing.Point(200, 15)
        Me.cbModele.Name = "cbModele"
        Me.cbModele.Size = New System.Drawing.Size(230, 21)
        Me.cbModele.TabIndex = 1
        '
        'lblPlateau
        '
        Me.lblPlateau.AutoSize = True
        Me.lblPlateau.Location = New System.Drawing.Point(12, 45)
        Me.lblPlateau.Name = "lblPlateau"
        Me.lblPlateau.Size = New System.Drawing.Size(150, 13)
        Me.lblPlateau.TabIndex = 2
        Me.lblPlateau.Text = "Type de plateaux"
        '
        'cbPlateau
        '
        Me.cbPlateau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlateau.FormattingEnabled = True
        Me.cbPlateau.Location = New System.Drawing.Point(200, 42)
        Me.cbPlateau.Name = "cbPlateau"
        Me.cbPlateau.Size = New System.Drawing.Size(230, 21)
        Me.cbPlateau.TabIndex = 3
        '
        'lblMailleBase
        '
        Me.lblMailleBase.AutoSize = True
        Me.lblMailleBase.Location = New System.Drawing.Point(12, 72)
        Me.lblMailleBase.Name = "lblMailleBase"
        Me.lblMailleBase.Size = New System.Drawing.Size(150, 13)
        Me.lblMailleBase.TabIndex = 4
        Me.lblMailleBase.Text = "Maille de base"
        '
        'cbMailleBase
        '
        Me.cbMailleBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMailleBase.FormattingEnabled = True
        Me.cbMailleBase.Location = New System.Drawing.Point(200, 69)
        Me.cbMailleBase.Name = "cbMailleBase"
        Me.cbMailleBase.Size = New System.Drawing.Size(230, 21)
        Me.cbMailleBase.TabIndex = 5
        '
        'lblGCExt
        '
        Me.lblGCExt.AutoSize = True
        Me.lblGCExt.Location = New System.Drawing.Point(12, 99)
        Me.lblGCExt.Name = "lblGCExt"
        Me.lblGCExt.Size = New System.Drawing.Size(150, 13)
        Me.lblGCExt.TabIndex = 6
        Me.lblGCExt.Text = "Garde-corps extérieur"
        '
        'cbGCExt
        '
        Me.cbGCExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGCExt.FormattingEnabled = True
        Me.cbGCExt.Location = New System.Drawing.Point(200, 96)
        Me.cbGCExt.Name = "cbGCExt"
        Me.cbGCExt.Size = New System.Drawing.Size(230, 21)
        Me.cbGCExt.TabIndex = 7
        '
        'lblPLExt
        '
        Me.lblPLExt.AutoSize = True
        Me.lblPLExt.Location = New System.Drawing.Point(12, 126)
        Me.lblPLExt.Name = "lblPLExt"
        Me.lblPLExt.Size = New System.Drawing.Size(150, 13)
        Me.lblPLExt.TabIndex = 8
        Me.lblPLExt.Text = "Plinthes extérieures"
        '
        'cbPLExt
        '
        Me.cbPLExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPLExt.FormattingEnabled = True
        Me.cbPLExt.Location = New System.Drawing.Point(200, 123)
        Me.cbPLExt.Name = "cbPLExt"
        Me.cbPLExt.Size = New System.Drawing.Size(230, 21)
        Me.cbPLExt.TabIndex = 9
        '
        'lblGCInt
        '
        Me.lblGCInt.AutoSize = True
        Me.lblGCInt.Location = New System.Drawing.Point(12, 153)
        Me.lblGCInt.Name = "lblGCInt"
        Me.lblGCInt.Size = New System.Drawing.Size(150, 13)
        Me.lblGCInt.TabIndex = 10
        Me.lblGCInt.Text = "Garde-corps intérieur"
        '
        'cbGCInt
        '
        Me.cbGCInt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGCInt.FormattingEnabled = True
        Me.cbGCInt.Location = New System.Drawing.Point(200, 150)
        Me.cbGCInt.Name = "cbGCInt"
        Me.cbGCInt.Size = New System.Drawing.Size(230, 21)
        Me.cbGCInt.TabIndex = 11
        '
        'lblPLInt
        '
        Me.lblPLInt.AutoSize = True
        Me.lblPLInt.Location = New System.Drawing.Point(12, 180)
        Me.lblPLInt.Name = "lblPLInt"
        Me.lblPLInt.Size = New System.Drawing.Size(150, 13)
        Me.lblPLInt.TabIndex = 12
        Me.lblPLInt.Text = "Plinthes intérieures"
        '
        'cbPLInt
        '
        Me.cbPLInt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPLInt.FormattingEnabled = True
        Me.cbPLInt.Location = New System.Drawing.Point(200, 177)
        Me.cbPLInt.Name = "cbPLInt"
        Me.cbPLInt.Size = New System.Drawing.Size(230, 21)
        Me.cbPLInt.TabIndex = 13
        '
        'lblGCAbout
        '
        Me.lblGCAbout.AutoSize = True
        Me.lblGCAbout.Location = New System.Drawing.Point(12, 207)
        Me.lblGCAbout.Name = "lblGCAbout"
        Me.lblGCAbout.Size = New System.Drawing.Size(150, 13)
        Me.lblGCAbout.TabIndex = 14
        Me.lblGCAbout.Text = "Garde-corps d'about"
        '
        'cbGCAbout
        '
        Me.cbGCAbout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGCAbout.FormattingEnabled = True
        Me.cbGCAbout.Location = New System.Drawing.Point(200, 204)
        Me.cbGCAbout.Name = "cbGCAbout"
        Me.cbGCAbout.Size = New System.Drawing.Size(230, 21)
        Me.cbGCAbout.TabIndex = 15
        '
        'lblPLAbout
        '
        Me.lblPLAbout.AutoSize = True
        Me.lblPLAbout.Location = New System.Drawing.Point(12, 234)
        Me.lblPLAbout.Name = "lblPLAbout"
        Me.lblPLAbout.Size = New System.Drawing.Size(150, 13)
        Me.lblPLAbout.TabIndex = 16
        Me.lblPLAbout.Text = "Plinthes d'about"
        '
        'cbPLAbout
        '
        Me.cbPLAbout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPLAbout.FormattingEnabled = True
        Me.cbPLAbout.Location = New System.Drawing.Point(200, 231)
        Me.cbPLAbout.Name = "cbPLAbout"
        Me.cbPLAbout.Size = New System.Drawing.Size(230, 21)
        Me.cbPLAbout.TabIndex = 17
        '
        'lblLargeur
        '
        Me.lblLargeur.AutoSize = True
        Me.lblLargeur.Location = New System.Drawing.Point(12, 261)
        Me.lblLargeur.Name = "lblLargeur"
        Me.lblLargeur.Size = New System.Drawing.Size(150, 13)
        Me.lblLargeur.TabIndex = 18
        Me.lblLargeur.Text = "Largeur de maille"
        '
        'cbLargeur
        '
        Me.cbLargeur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLargeur.FormattingEnabled = True
        Me.cbLargeur.Location = New System.Drawing.Point(200, 258)
        Me.cbLargeur.Name = "cbLargeur"
        Me.cbLargeur.Size = New System.Drawing.Size(230, 21)
        Me.cbLargeur.TabIndex = 19
        '
        'lblLongueur
        '
        Me.lblLongueur.AutoSize = True
        Me.lblLongueur.Location = New System.Drawing.Point(12, 288)
        Me.lblLongueur.Name = "lblLongueur"
        Me.lblLongueur.Size = New System.Drawing.Size(150, 13)
        Me.lblLongueur.TabIndex = 20
        Me.lblLongueur.Text = "Longueur de maille préférée"
        '
        'cbLongueur
        '
        Me.cbLongueur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLongueur.FormattingEnabled = True
        Me.cbLongueur.Location = New System.Drawing.Point(200, 285)
        Me.cbLongueur.Name = "cbLongueur"
        Me.cbLongueur.Size = New System.Drawing.Size(230, 21)
        Me.cbLongueur.TabIndex = 21
        '
        'chkLissePied
        '
        Me.chkLissePied.AutoSize = True
        Me.chkLissePied.Location = New System.Drawing.Point(460, 17)
        Me.chkLissePied.Name = "chkLissePied"
        Me.chkLissePied.Size = New System.Drawing.Size(220, 17)
        Me.chkLissePied.TabIndex = 22
        Me.chkLissePied.Text = "Lisses en pied"
        Me.chkLissePied.UseVisualStyleBackColor = True
        '
        'chkDIAGOPLUS
        '
        Me.chkDIAGOPLUS.AutoSize = True
        Me.chkDIAGOPLUS.Location = New System.Drawing.Point(460, 44)
        Me.chkDIAGOPLUS.Name = "chkDIAGOPLUS"
        Me.chkDIAGOPLUS.Size = New System.Drawing.Size(220, 17)
        Me.chkDIAGOPLUS.TabIndex = 23
        Me.chkDIAGOPLUS.Text = "Diagonales 1 maille sur 2"
        Me.chkDIAGOPLUS.UseVisualStyleBackColor = True
        '
        'chkDiagoMaille1
        '
        Me.chkDiagoMaille1.AutoSize = True
        Me.chkDiagoMaille1.Location = New System.Drawing.Point(460, 71)
        Me.chkDiagoMaille1.Name = "chkDiagoMaille1"
        Me.chkDiagoMaille1.Size = New System.Drawing.Size(220, 17)
        Me.chkDiagoMaille1.TabIndex = 24
        Me.chkDiagoMaille1.Text = "Diagonales première maille"
        Me.chkDiagoMaille1.UseVisualStyleBackColor = True
        '
        'chkCouvreur
        '
        Me.chkCouvreur.AutoSize = True
        Me.chkCouvreur.Location = New System.Drawing.Point(460, 98)
        Me.chkCouvreur.Name = "chkCouvreur"
        Me.chkCouvreur.Size = New System.Drawing.Size(220, 17)
        Me.chkCouvreur.TabIndex = 25
        Me.chkCouvreur.Text = "Garde-corps 1m50 dernier niveau"
        Me.chkCouvreur.UseVisualStyleBackColor = True
        '
        'chkPot3m
        '
        Me.chkPot3m.AutoSize = True
        Me.chkPot3m.Location = New System.Drawing.Point(460, 125)
        Me.chkPot3m.Name = "chkPot3m"
        Me.chkPot3m.Size = New System.Drawing.Size(220, 17)
        Me.chkPot3m.TabIndex = 26
        Me.chkPot3m.Text = "Poteaux de 3m côté rue"
        Me.chkPot3m.UseVisualStyleBackColor = True
        '
        'lblDevisFolder
        '
        Me.lblDevisFolder.AutoSize = True
        Me.lblDevisFolder.Location = New System.Drawing.Point(12, 330)
        Me.lblDevisFolder.Name = "lblDevisFolder"
        Me.lblDevisFolder.Size = New System.Drawing.Size(150, 13)
        Me.lblDevisFolder.TabIndex = 27
        Me.lblDevisFolder.Text = "Dossier des devis"
        '
        'txtDevisFolder
        '
        Me.txtDevisFolder.Location = New System.Drawing.Point(200, 327)
        Me.txtDevisFolder.Name = "txtDevisFolder"
        Me.txtDevisFolder.Size = New System.Drawing.Size(480, 20)
        Me.txtDevisFolder.TabIndex = 28
        '
        'lblModeleXLS
        '
        Me.lblModeleXLS.AutoSize = True
        Me.lblModeleXLS.Location = New System.Drawing.Point(12, 357)
        Me.lblModeleXLS.Name = "lblModeleXLS"
        Me.lblModeleXLS.Size = New System.Drawing.Size(150, 13)
        Me.lblModeleXLS.TabIndex = 29
        Me.lblModeleXLS.Text = "Modèle de devis Excel"
        '
        'txtModeleXLS
        '
        Me.txtModeleXLS.Location = New System.Drawing.Point(200, 354)
        Me.txtModeleXLS.Name = "txtModeleXLS"
        Me.txtModeleXLS.Size = New System.Drawing.Size(480, 20)
        Me.txtModeleXLS.TabIndex = 30
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(532, 390)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(71, 28)
        Me.btnOK.TabIndex = 31
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnAnnuler
        '
        Me.btnAnnuler.Location = New System.Drawing.Point(609, 390)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(71, 28)
        Me.btnAnnuler.TabIndex = 32
        Me.btnAnnuler.Text = "Annuler"
        Me.btnAnnuler.UseVisualStyleBackColor = True
        '
        'FrmDefaut
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnuler
        Me.ClientSize = New System.Drawing.Size(694, 430)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtModeleXLS)
        Me.Controls.Add(Me.lblModeleXLS)
        Me.Controls.Add(Me.txtDevisFolder)
        Me.Controls.Add(Me.lblDevisFolder)
        Me.Controls.Add(Me.chkPot3m)
        Me.Controls.Add(Me.chkCouvreur)
        Me.Controls.Add(Me.chkDiagoMaille1)
        Me.Controls.Add(Me.chkDIAGOPLUS)
        Me.Controls.Add(Me.chkLissePied)
        Me.Controls.Add(Me.cbLongueur)
        Me.Controls.Add(Me.lblLongueur)
        Me.Controls.Add(Me.cbLargeur)
        Me.Controls.Add(Me.lblLargeur)
        Me.Controls.Add(Me.cbPLAbout)
        Me.Controls.Add(Me.lblPLAbout)
        Me.Controls.Add(Me.cbGCAbout)
        Me.Controls.Add(Me.lblGCAbout)
        Me.Controls.Add(Me.cbPLInt)
        Me.Controls.Add(Me.lblPLInt)
        Me.Controls.Add(Me.cbGCInt)
        Me.Controls.Add(Me.lblGCInt)
        Me.Controls.Add(Me.cbPLExt)
        Me.Controls.Add(Me.lblPLExt)
        Me.Controls.Add(Me.cbGCExt)
        Me.Controls.Add(Me.lblGCExt)
        Me.Controls.Add(Me.cbMailleBase)
        Me.Controls.Add(Me.lblMailleBase)
        Me.Controls.Add(Me.cbPlateau)
        Me.Controls.Add(Me.lblPlateau)
        Me.Controls.Add(Me.cbModele)
        Me.Controls.Add(Me.lblModele)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDefaut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paramètres par défaut"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblModele As System.Windows.Forms.Label
    Friend WithEvents cbModele As System.Windows.Forms.ComboBox
    Friend WithEvents lblPlateau As System.Windows.Forms.Label
    Friend WithEvents cbPlateau As System.Windows.Forms.ComboBox
    Friend WithEvents lblMailleBase As System.Windows.Forms.Label
    Friend WithEvents cbMailleBase As System.Windows.Forms.ComboBox
    Friend WithEvents lblGCExt As System.Windows.Forms.Label
    Friend WithEvents cbGCExt As System.Windows.Forms.ComboBox
    Friend WithEvents lblPLExt As System.Windows.Forms.Label
    Friend WithEvents cbPLExt As System.Windows.Forms.ComboBox
    Friend WithEvents lblGCInt As System.Windows.Forms.Label
    Friend WithEvents cbGCInt As System.Windows.Forms.ComboBox
    Friend WithEvents lblPLInt As System.Windows.Forms.Label
    Friend WithEvents cbPLInt As System.Windows.Forms.ComboBox
    Friend WithEvents lblGCAbout As System.Windows.Forms.Label
    Friend WithEvents cbGCAbout As System.Windows.Forms.ComboBox
    Friend WithEvents lblPLAbout As System.Windows.Forms.Label
    Friend WithEvents cbPLAbout As System.Windows.Forms.ComboBox
    Friend WithEvents lblLargeur As System.Windows.Forms.Label
    Friend WithEvents cbLargeur As System.Windows.Forms.ComboBox
    Friend WithEvents lblLongueur As System.Windows.Forms.Label
    Friend WithEvents cbLongueur As System.Windows.Forms.ComboBox
    Friend WithEvents chkLissePied As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIAGOPLUS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiagoMaille1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCouvreur As System.Windows.Forms.CheckBox
    Friend WithEvents chkPot3m As System.Windows.Forms.CheckBox
    Friend WithEvents lblDevisFolder As System.Windows.Forms.Label
    Friend WithEvents txtDevisFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblModeleXLS As System.Windows.Forms.Label
    Friend WithEvents txtModeleXLS As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAnnuler As System.Windows.Forms.Button
End Class
