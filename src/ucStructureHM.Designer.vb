<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStructureHM
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.btnDessine = New System.Windows.Forms.Button()
        Me.btnParamDefaut = New System.Windows.Forms.Button()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.cbPlintheAbout = New System.Windows.Forms.ComboBox()
        Me.cbPlintheInt = New System.Windows.Forms.ComboBox()
        Me.cbPlintheExt = New System.Windows.Forms.ComboBox()
        Me.cbSecuAbout = New System.Windows.Forms.ComboBox()
        Me.cbSecuExt = New System.Windows.Forms.ComboBox()
        Me.cbSecuInt = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.btnValideConfig = New System.Windows.Forms.Button()
        Me.grpConfigStructure = New System.Windows.Forms.GroupBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.rbS1S2S3 = New System.Windows.Forms.RadioButton()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.rbS1S2 = New System.Windows.Forms.RadioButton()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.rbS1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.cbLargeurBase = New System.Windows.Forms.ComboBox()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.cbTypePlateau = New System.Windows.Forms.ComboBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.cbModeleHM = New System.Windows.Forms.ComboBox()
        Me.TabCtrlStructures = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.grpConfigStructure.SuspendLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.TabCtrlStructures.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.GroupBox25)
        Me.GroupBox19.Controls.Add(Me.GroupBox23)
        Me.GroupBox19.Controls.Add(Me.GroupBox24)
        Me.GroupBox19.Controls.Add(Me.btnDessine)
        Me.GroupBox19.Controls.Add(Me.btnParamDefaut)
        Me.GroupBox19.Controls.Add(Me.GroupBox28)
        Me.GroupBox19.Controls.Add(Me.btnValideConfig)
        Me.GroupBox19.Controls.Add(Me.grpConfigStructure)
        Me.GroupBox19.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(306, 513)
        Me.GroupBox19.TabIndex = 1
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Configuration du modèle"
        '
        'btnDessine
        '
        Me.btnDessine.Location = New System.Drawing.Point(181, 451)
        Me.btnDessine.Name = "btnDessine"
        Me.btnDessine.Size = New System.Drawing.Size(119, 56)
        Me.btnDessine.TabIndex = 17
        Me.btnDessine.Text = "Dessine"
        Me.btnDessine.UseVisualStyleBackColor = True
        '
        'btnParamDefaut
        '
        Me.btnParamDefaut.Location = New System.Drawing.Point(6, 451)
        Me.btnParamDefaut.Name = "btnParamDefaut"
        Me.btnParamDefaut.Size = New System.Drawing.Size(127, 25)
        Me.btnParamDefaut.TabIndex = 16
        Me.btnParamDefaut.Text = "Paramètres par défaut"
        Me.btnParamDefaut.UseVisualStyleBackColor = True
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.cbPlintheAbout)
        Me.GroupBox28.Controls.Add(Me.cbPlintheInt)
        Me.GroupBox28.Controls.Add(Me.cbPlintheExt)
        Me.GroupBox28.Controls.Add(Me.cbSecuAbout)
        Me.GroupBox28.Controls.Add(Me.cbSecuExt)
        Me.GroupBox28.Controls.Add(Me.cbSecuInt)
        Me.GroupBox28.Controls.Add(Me.Label28)
        Me.GroupBox28.Controls.Add(Me.Label27)
        Me.GroupBox28.Controls.Add(Me.Label26)
        Me.GroupBox28.Location = New System.Drawing.Point(6, 111)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(294, 154)
        Me.GroupBox28.TabIndex = 15
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "Garde-corps et plinthes"
        '
        'cbPlintheAbout
        '
        Me.cbPlintheAbout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlintheAbout.FormattingEnabled = True
        Me.cbPlintheAbout.Location = New System.Drawing.Point(136, 127)
        Me.cbPlintheAbout.Name = "cbPlintheAbout"
        Me.cbPlintheAbout.Size = New System.Drawing.Size(147, 21)
        Me.cbPlintheAbout.TabIndex = 11
        '
        'cbPlintheInt
        '
        Me.cbPlintheInt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlintheInt.FormattingEnabled = True
        Me.cbPlintheInt.Location = New System.Drawing.Point(136, 82)
        Me.cbPlintheInt.Name = "cbPlintheInt"
        Me.cbPlintheInt.Size = New System.Drawing.Size(147, 21)
        Me.cbPlintheInt.TabIndex = 10
        '
        'cbPlintheExt
        '
        Me.cbPlintheExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlintheExt.FormattingEnabled = True
        Me.cbPlintheExt.Location = New System.Drawing.Point(136, 36)
        Me.cbPlintheExt.Name = "cbPlintheExt"
        Me.cbPlintheExt.Size = New System.Drawing.Size(147, 21)
        Me.cbPlintheExt.TabIndex = 9
        '
        'cbSecuAbout
        '
        Me.cbSecuAbout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSecuAbout.FormattingEnabled = True
        Me.cbSecuAbout.Location = New System.Drawing.Point(136, 106)
        Me.cbSecuAbout.Name = "cbSecuAbout"
        Me.cbSecuAbout.Size = New System.Drawing.Size(147, 21)
        Me.cbSecuAbout.TabIndex = 5
        '
        'cbSecuExt
        '
        Me.cbSecuExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSecuExt.FormattingEnabled = True
        Me.cbSecuExt.Location = New System.Drawing.Point(136, 15)
        Me.cbSecuExt.Name = "cbSecuExt"
        Me.cbSecuExt.Size = New System.Drawing.Size(147, 21)
        Me.cbSecuExt.TabIndex = 4
        '
        'cbSecuInt
        '
        Me.cbSecuInt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSecuInt.FormattingEnabled = True
        Me.cbSecuInt.Location = New System.Drawing.Point(136, 61)
        Me.cbSecuInt.Name = "cbSecuInt"
        Me.cbSecuInt.Size = New System.Drawing.Size(147, 21)
        Me.cbSecuInt.TabIndex = 3
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(5, 15)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(278, 43)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Face extérieure (rue)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(5, 61)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(278, 42)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Face intérieure (mur)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(5, 106)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(278, 42)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Abouts"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnValideConfig
        '
        Me.btnValideConfig.Location = New System.Drawing.Point(6, 482)
        Me.btnValideConfig.Name = "btnValideConfig"
        Me.btnValideConfig.Size = New System.Drawing.Size(127, 25)
        Me.btnValideConfig.TabIndex = 14
        Me.btnValideConfig.Text = "Valider la configuration"
        Me.btnValideConfig.UseVisualStyleBackColor = True
        '
        'grpConfigStructure
        '
        Me.grpConfigStructure.Controls.Add(Me.PictureBox13)
        Me.grpConfigStructure.Controls.Add(Me.rbS1S2S3)
        Me.grpConfigStructure.Controls.Add(Me.PictureBox5)
        Me.grpConfigStructure.Controls.Add(Me.rbS1S2)
        Me.grpConfigStructure.Controls.Add(Me.PictureBox7)
        Me.grpConfigStructure.Controls.Add(Me.rbS1)
        Me.grpConfigStructure.Location = New System.Drawing.Point(6, 271)
        Me.grpConfigStructure.Name = "grpConfigStructure"
        Me.grpConfigStructure.Size = New System.Drawing.Size(294, 159)
        Me.grpConfigStructure.TabIndex = 13
        Me.grpConfigStructure.TabStop = False
        Me.grpConfigStructure.Text = "Forme de la structure"
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = My.Resources.Resources.s1s2s3
        Me.PictureBox13.Location = New System.Drawing.Point(181, 38)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(69, 116)
        Me.PictureBox13.TabIndex = 9
        Me.PictureBox13.TabStop = False
        '
        'rbS1S2S3
        '
        Me.rbS1S2S3.Location = New System.Drawing.Point(181, 18)
        Me.rbS1S2S3.Name = "rbS1S2S3"
        Me.rbS1S2S3.Size = New System.Drawing.Size(69, 17)
        Me.rbS1S2S3.TabIndex = 12
        Me.rbS1S2S3.Tag = "NoSave"
        Me.rbS1S2S3.Text = "en U"
        Me.rbS1S2S3.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.s1
        Me.PictureBox5.Location = New System.Drawing.Point(11, 38)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(69, 116)
        Me.PictureBox5.TabIndex = 7
        Me.PictureBox5.TabStop = False
        '
        'rbS1S2
        '
        Me.rbS1S2.Location = New System.Drawing.Point(97, 18)
        Me.rbS1S2.Name = "rbS1S2"
        Me.rbS1S2.Size = New System.Drawing.Size(69, 17)
        Me.rbS1S2.TabIndex = 11
        Me.rbS1S2.Tag = "NoSave"
        Me.rbS1S2.Text = "en L"
        Me.rbS1S2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.rbS1S2.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.Resources.s1s2
        Me.PictureBox7.Location = New System.Drawing.Point(97, 38)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(69, 116)
        Me.PictureBox7.TabIndex = 8
        Me.PictureBox7.TabStop = False
        '
        'rbS1
        '
        Me.rbS1.Checked = True
        Me.rbS1.Location = New System.Drawing.Point(11, 18)
        Me.rbS1.Name = "rbS1"
        Me.rbS1.Size = New System.Drawing.Size(69, 17)
        Me.rbS1.TabIndex = 10
        Me.rbS1.TabStop = True
        Me.rbS1.Tag = "NoSave"
        Me.rbS1.Text = "Droite"
        Me.rbS1.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.cbLargeurBase)
        Me.GroupBox25.Location = New System.Drawing.Point(166, 65)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(134, 40)
        Me.GroupBox25.TabIndex = 6
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Mailles de base"
        '
        'cbLargeurBase
        '
        Me.cbLargeurBase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbLargeurBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLargeurBase.FormattingEnabled = True
        Me.cbLargeurBase.Items.AddRange(New Object() {"0m70/1m00", "0m75/1m05"})
        Me.cbLargeurBase.Location = New System.Drawing.Point(8, 15)
        Me.cbLargeurBase.Name = "cbLargeurBase"
        Me.cbLargeurBase.Size = New System.Drawing.Size(120, 21)
        Me.cbLargeurBase.TabIndex = 5
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.cbTypePlateau)
        Me.GroupBox24.Location = New System.Drawing.Point(6, 65)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(154, 40)
        Me.GroupBox24.TabIndex = 5
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Type de Plateaux"
        '
        'cbTypePlateau
        '
        Me.cbTypePlateau.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypePlateau.FormattingEnabled = True
        Me.cbTypePlateau.Items.AddRange(New Object() {"Standards", "Optissimo", "Fermés", "Alu/Bois"})
        Me.cbTypePlateau.Location = New System.Drawing.Point(8, 15)
        Me.cbTypePlateau.Name = "cbTypePlateau"
        Me.cbTypePlateau.Size = New System.Drawing.Size(140, 21)
        Me.cbTypePlateau.TabIndex = 5
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.cbModeleHM)
        Me.GroupBox23.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(294, 40)
        Me.GroupBox23.TabIndex = 1
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Modèle de matériel"
        '
        'cbModeleHM
        '
        Me.cbModeleHM.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.cbModeleHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbModeleHM.FormattingEnabled = True
        Me.cbModeleHM.Items.AddRange(New Object() {"Multi-RETO (1/4 de tour)", "Multi-RETO à Embase (1/4 de tour + embase)", "Multi-SYSTEM (Standard)", "Multi-FACADE (Cadres)"})
        Me.cbModeleHM.Location = New System.Drawing.Point(7, 15)
        Me.cbModeleHM.Name = "cbModeleHM"
        Me.cbModeleHM.Size = New System.Drawing.Size(281, 21)
        Me.cbModeleHM.TabIndex = 4
        '
        'TabCtrlStructures
        '
        Me.TabCtrlStructures.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabCtrlStructures.Controls.Add(Me.TabPage1)
        Me.TabCtrlStructures.Controls.Add(Me.TabPage2)
        Me.TabCtrlStructures.Controls.Add(Me.TabPage4)
        Me.TabCtrlStructures.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCtrlStructures.Location = New System.Drawing.Point(315, 3)
        Me.TabCtrlStructures.Name = "TabCtrlStructures"
        Me.TabCtrlStructures.SelectedIndex = 0
        Me.TabCtrlStructures.Size = New System.Drawing.Size(859, 513)
        Me.TabCtrlStructures.TabIndex = 27
        '
        'TabPage1
        '
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(851, 487)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "S1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.DodgerBlue
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(851, 487)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "S2"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Lime
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(851, 487)
        Me.TabPage4.TabIndex = 2
        Me.TabPage4.Text = "S3"
        '
        'ucStructureHM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabCtrlStructures)
        Me.Controls.Add(Me.GroupBox19)
        Me.Name = "ucStructureHM"
        Me.Size = New System.Drawing.Size(1177, 521)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.grpConfigStructure.ResumeLayout(False)
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.TabCtrlStructures.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox19 As GroupBox
    Friend WithEvents GroupBox28 As GroupBox
    Friend WithEvents cbPlintheAbout As ComboBox
    Friend WithEvents cbPlintheInt As ComboBox
    Friend WithEvents cbPlintheExt As ComboBox
    Friend WithEvents cbSecuAbout As ComboBox
    Friend WithEvents cbSecuExt As ComboBox
    Friend WithEvents cbSecuInt As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents btnValideConfig As Button
    Friend WithEvents grpConfigStructure As GroupBox
    Friend WithEvents PictureBox13 As PictureBox
    Friend WithEvents rbS1S2S3 As RadioButton
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents rbS1S2 As RadioButton
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents rbS1 As RadioButton
    Friend WithEvents GroupBox25 As GroupBox
    Friend WithEvents cbLargeurBase As ComboBox
    Friend WithEvents GroupBox24 As GroupBox
    Friend WithEvents cbTypePlateau As ComboBox
    Friend WithEvents GroupBox23 As GroupBox
    Friend WithEvents cbModeleHM As ComboBox
    Friend WithEvents btnParamDefaut As Button
    Friend WithEvents btnDessine As Button
    Friend WithEvents TabCtrlStructures As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage4 As TabPage
End Class
