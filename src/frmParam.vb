' Declares the controls and working state of a Windows Forms window: a main menu with file, edit,
' tools, help, library and settings entries, a drawing context menu, a data-bound price grid, a
' tab page with input fields, rich-text panes and a tool strip container. Each control field is
' marked WithEvents, so any handler bound with a Handles clause attaches when the field is
' assigned and detaches when it is reassigned or cleared. The VectorDraw imports let the drawing
' library's types be named without qualification. The last four fields hold the document, model,
' facade and calculation object the form currently works on.
Imports VectorDraw.Actions
Imports VectorDraw.Professional.ActionCollection
Imports VectorDraw.Professional.Components
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Serialize
Imports VectorDraw.Render
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.Constants
Imports System.Object

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Root menu bar for the File, Edit, Tools and Help entries below; Friend access lets any code
    ''' in the same assembly reach it and every other control declared here.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FichierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NouveauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OuvrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only split menu groups visually; none of them triggers an action.
    ''' </summary>
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnregistrerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnregistrersousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImprimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Visual Basic accepts accented letters in identifiers, so names such as this one compile as
    ''' written and must be referenced with the same accents.
    ''' </summary>
    Friend WithEvents AperçuavantimpressionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnulerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RétablirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CouperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SélectionnertoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutilsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersonnaliserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SommaireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RechercherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ÀproposdeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Library update entry; the install, request and download items further down are separate
    ''' fields.
    ''' </summary>
    Friend WithEvents MiseÀJourBibliothèqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParamètresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParDéfautToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A single dialog instance, so its FileName and InitialDirectory persist from one ShowDialog
    ''' call to the next.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Pop-up menu for the drawing area; the delete, replace and Choix1 to Choix4 items follow it.
    ''' </summary>
    Friend WithEvents ContextMenuDessin As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SupprimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemplacerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Choix4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BindingSource sits between the data source and bound controls and tracks the current row,
    ''' so moving its position changes the record every bound control displays.
    ''' </summary>
    Friend WithEvents TarifBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' The Global prefix makes the compiler resolve MultiDEC from the root namespace rather than
    ''' relative to the form's own namespace.
    ''' </summary>
    Friend WithEvents MultiDECDataSet As Global.MultiDEC.MultiDECDataSet
    Friend WithEvents ToolStripMenuModele As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuMod_Vue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueFace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueCote As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueDessus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueInit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueRotLib As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuVueRefresh As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Numbered items have no descriptive name, so their role can only be read from the text and
    ''' handlers given to them.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuModModifier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuModExporter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A TabPage is visible only once it is added to a TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents TabToursLimons As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TextBox holds a string, so any numeric use of this height requires parsing, which fails on
    ''' empty or non-numeric text.
    ''' </summary>
    Friend WithEvents TxtHauteurLimon As System.Windows.Forms.TextBox
    Friend WithEvents CbLPalierLimon As System.Windows.Forms.ComboBox

    Friend WithEvents RotationLibreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiseEnPlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExporterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExporterPDFVue3DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExporterModeleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpInfoDevis As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RichTextBox keeps formatting in its Rtf property, while Text returns the same content
    ''' stripped of formatting.
    ''' </summary>
    Friend WithEvents rtfLIMONS As System.Windows.Forms.RichTextBox
    Friend WithEvents rtfGENERAL As System.Windows.Forms.RichTextBox
    Friend WithEvents rtfTESCALU As System.Windows.Forms.RichTextBox
    Friend WithEvents InstallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemanderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuTéléchargerMaj As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Provides top, bottom, left and right panels where tool strips can dock around a central
    ''' content panel.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' Despite its name this field is typed as a ToolStripSeparator, so only a separator can be
    ''' assigned to it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RafraichirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A DataGridView column can belong to only one grid's Columns collection at a time; adding it
    ''' to a second grid raises an exception.
    ''' </summary>
    Friend WithEvents RéférenceDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RefClient2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DésignationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrixUDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PoidsUDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FamilleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClassementDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Combo box column: a cell value that is not among the column's items makes the grid raise its
    ''' DataError event.
    ''' </summary>
    Friend WithEvents Référence As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RefClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Désignation As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These are plain text box columns, so none computes its value from another; quantities,
    ''' prices, amounts and weights appear only as assigned or bound.
    ''' </summary>
    Friend WithEvents Quantité As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrixTarif As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrixU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Montant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PoidsU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PoidsT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Famille As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Classement As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Last grid column declared; column order on screen follows DisplayIndex, not declaration
    ''' order.
    ''' </summary>
    Friend WithEvents RefModule As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Private, unlike the three fields below, so only code in this class can replace the current
    ''' document; it stays Nothing until assigned.
    ''' </summary>
    Private oCurrentDocument As clDocDessin   'variable objet de type clDocDessin
    ''' <summary>
    ''' Public fields with no property wrapper: any code holding the form can replace them without
    ''' the form being notified, and each starts as Nothing.
    ''' </summary>
    Public CurrentModele As ClModele
    Public CurrentFacade As ucStructureHM
    Public CurrentTescalu As clTESCALU

End Class
