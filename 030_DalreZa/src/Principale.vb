' Declares the fields of the main Windows Forms window, a form class split across partial
' declarations, with no methods of its own. Controls are held in Friend WithEvents fields, so
' handlers can bind to their events with Handles clauses, and Friend access lets other code in the
' same assembly reach them. Older MainMenu, ContextMenu and MenuItem menus sit beside newer
' MenuStrip and ToolStrip controls. The private f_ fields and m_eventoff hold working state shared
' by the class's members rather than controls.
Imports MideVan.PathManagerVB

Imports MideVan.BaseShared
Imports MideVan.Prove
Imports MideVan.Indagini
Imports MideVan.IndagConv
Imports MideVan.General
Imports MideVan.DBBase

Imports IS_Esterni.Shared
Imports IS_Geotecnica.Shared

Imports IS_Geotecnica
Imports DalreZa.Tabelle_Geolografiche
Imports MideVan.Geo3d

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this field is WithEvents, handlers in the class can respond to events raised by the
    ''' stratigrafia_new instance. The field is Nothing until an instance is assigned.
    ''' </summary>
    Friend WithEvents of_stratigrafia As stratigrafia_new
    Private f_funatt As NumeroFunzione
    Private f_indat As System.Int32
    Private f_d0 As Double                                      'var x getpos
    Private f_d1 As Double                                      'var y getpos
    ''' <summary>
    ''' The integer fields start at 0 until set. The string fields below start as Nothing until set,
    ''' so code that reads them earlier must allow for Nothing.
    ''' </summary>
    Private f_i0 As Integer                                     'var 0-1 getstring
    Private f_i1 As Integer                                     'var 0-1 getstring
    Private f_s0 As String                                      'var 0 getstring
    Private f_s1 As String                                      'var 1 getstring
    Private f_s2 As String                                      'var 2 getstring
    Private f_s3 As String                                      'var 3 getstring
    Private f_pun As MideVan.G2dInsPunti                        'gestione classe puntatore su area

    ''' <summary>
    ''' The ToolStripContainer gives tool strips panels to dock into along the form's edges, around
    ''' a central content panel.
    ''' </summary>
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' These status labels live in StatusStrip1. Their text is set at run time through the Text
    ''' property.
    ''' </summary>
    Friend WithEvents sb_pan1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sb_pan2 As System.Windows.Forms.ToolStripStatusLabel


    Friend WithEvents tsb_stampa As System.Windows.Forms.ToolStripButton

    Friend WithEvents CancellaValoriPressioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NascondiDatiProvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaStratigrafiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaStratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiungiFaldaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_straxstra As System.Windows.Forms.ToolStripButton
    Friend WithEvents CorrelazStratoPerStratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dd_vs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VelocitàOndeDiTaglioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VelocitàOndeDiTaglioToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_graficoprova As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InvioFilePerAssistenzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This Boolean is False when the form is created. Being Private, only Principale's own members
    ''' can change it.
    ''' </summary>
    Private m_eventoff As Boolean

    'Requise par Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ContextMenu fields are followed by their MenuItem fields, which share the menu's name as a
    ''' prefix, for example cm_gra_spt_dr under cm_gra_spt. A MenuItem appears only once it is added
    ''' to its parent menu's items.
    ''' </summary>
    Friend WithEvents m_menu As System.Windows.Forms.MainMenu
    Friend WithEvents cm_gra_spt As System.Windows.Forms.ContextMenu
    Friend WithEvents cm_gra_spt_dr As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_spt_fi As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_spt_e As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_spt_eu As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_spt_g As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_spt_riep As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt As System.Windows.Forms.ContextMenu
    Friend WithEvents cm_gra_cpt_dr As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_fi As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_e As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_su As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_g As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_riep As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_m As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' One dialog instance of each kind is kept for the whole form, so it can be reused on every
    ''' call. ShowDialog returns a DialogResult, and the chosen path is read from FileName only
    ''' after OK.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cm_gra_cpt_ocr As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_cpt_k0 As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_dp As System.Windows.Forms.ContextMenu
    Friend WithEvents cm_gra_dp_dr As System.Windows.Forms.MenuItem
    Friend WithEvents cm_gra_dp_riep As System.Windows.Forms.MenuItem
    Friend WithEvents cm_cla_cpt As System.Windows.Forms.ContextMenu
    Friend WithEvents cm_cla_cpt_beg As System.Windows.Forms.MenuItem
    Friend WithEvents cm_cla_cpt_sch As System.Windows.Forms.MenuItem
    Friend WithEvents cm_cla_cpt_dou As System.Windows.Forms.MenuItem
    Friend WithEvents cm_cla_cpt_r86 As System.Windows.Forms.MenuItem
    Friend WithEvents cm_cla_cpt_r90 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MenuStrip1 carries the File menu items declared after it. ToolStrip1 is the strip that holds
    ''' buttons such as tsb_stampa.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuovoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaConNomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
