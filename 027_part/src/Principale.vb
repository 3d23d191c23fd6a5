' Declares the controls of a Windows Forms main window and releases its component container when
' the window is disposed. Every control is held in a Friend WithEvents field, so methods of the
' Principale class can attach handlers with Handles clauses, and code in the same assembly can
' reach the controls directly. The fields cover a tab control with its pages, a menu strip, a tool
' strip with buttons and separators, a status strip with labels, file dialogs, an error provider,
' an image list and a tool tip. Dispose releases the components container first and then hands
' over to the base Form.
#Region " Imports "

Imports System
Imports System.Drawing
Imports MideVan

#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region " Variabili Locali "

#End Region

#Region " Dichiarazione controlli "

    ''' <summary>
    ''' Inside Principale, a class member named Err takes precedence over the Visual Basic runtime
    ''' Err object, so here Err means this ErrorProvider.
    ''' </summary>
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents b_elimina As CtrTastoTondo
    Friend WithEvents b_aggiungi As CtrTastoTondo
    Friend WithEvents pannello As System.Windows.Forms.TabControl
    Friend WithEvents Tab_CarNom As System.Windows.Forms.TabPage
    Friend WithEvents Tab_delta1 As System.Windows.Forms.TabPage
    Friend WithEvents Tab_delta2 As System.Windows.Forms.TabPage
    Friend WithEvents Tab_delta3 As System.Windows.Forms.TabPage
    Friend WithEvents Tab_risultati As System.Windows.Forms.TabPage
    Friend WithEvents num_superficie As MideVan.CtrNumero
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gri_combustibili As MideVan.CtrGriStringhe
    Friend WithEvents txt_cariconom As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents b_calcola As CtrTastoTondo

    ''' <summary>
    ''' Menu items and tool strip buttons are separate objects, so a command offered in both places
    ''' needs a handler on each; one Handles clause can list several events.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuovoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaConNomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreaRelazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiudiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualeUntenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContattiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalcolatriceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripSeparator fields only draw dividers between buttons and raise no events worth
    ''' handling.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsb_nuovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_apri As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_crearelazione As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_manuale As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_contatti As System.Windows.Forms.ToolStripButton
    Friend WithEvents Calcolatrice As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sb_pan1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sb_pan2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lb_carico_ped As System.Windows.Forms.Label
    Friend WithEvents lb_carico As System.Windows.Forms.Label
    Friend WithEvents lb_carnom As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lb_delta1_ped As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lb_delta1 As System.Windows.Forms.Label
    Friend WithEvents lb_carnom_ped As System.Windows.Forms.Label
    Friend WithEvents lb_deltan_ped As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lb_deltan As System.Windows.Forms.Label
    Friend WithEvents lb_delta2_ped As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lb_delta2 As System.Windows.Forms.Label
    Friend WithEvents rb_a2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rb_a5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_a6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rb_classe3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_classe2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_classe1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cb_n4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_n3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Panel is its own radio-button group, so radio buttons inside it are mutually exclusive
    ''' only among themselves, apart from radio buttons placed directly on the page.
    ''' </summary>
    Friend WithEvents pn_n1n2 As System.Windows.Forms.Panel
    Friend WithEvents rb_n2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_n1 As System.Windows.Forms.RadioButton
    Friend WithEvents cb_estinz As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cb_n9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_n8 As System.Windows.Forms.CheckBox
    Friend WithEvents pn_n6n7 As System.Windows.Forms.Panel
    Friend WithEvents rb_n7 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_n6 As System.Windows.Forms.RadioButton
    Friend WithEvents cb_idrica As System.Windows.Forms.CheckBox
    Friend WithEvents cb_n5 As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ImageList stores images that controls refer to by index or key, so reordering its images
    ''' changes what those references show.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Tab_livelli As System.Windows.Forms.TabPage
    Friend WithEvents rb_liv5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_liv4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_liv3 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_liv2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_liv1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lb_liv2 As System.Windows.Forms.Label
    Friend WithEvents lb_liv1 As System.Windows.Forms.Label
    Friend WithEvents lb_liv3 As System.Windows.Forms.Label
    Friend WithEvents lb_liv5 As System.Windows.Forms.Label
    Friend WithEvents lb_liv4 As System.Windows.Forms.Label
    Friend WithEvents lb_risultato As System.Windows.Forms.Label
    ''' <summary>
    ''' A dialog stays hidden until ShowDialog is called. Reusing one instance keeps properties such
    ''' as FileName between calls unless code resets them.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lb_risul_carico As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lb_risul_valore As System.Windows.Forms.Label
    Friend WithEvents lb_risultato_cl3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cb_nessuno As System.Windows.Forms.CheckBox
    Friend WithEvents bt_maunale1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component supplies tips for any number of controls, each set through
    ''' SetToolTip on this one instance.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents InvioFilePerAssistenzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region " Crea Component "

    ''' <summary>
    ''' This container owns non-control components that are created with it, and disposing it
    ''' disposes them all. It stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger treat Dispose as non-user code, so with Just My Code
    ''' enabled, stepping passes over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Other managed objects are touched only when disposing is True. On the finalizer path it
        ' is False, those objects may already be finalized, and only the base call runs.
        If disposing Then
            ' The Nothing check avoids a NullReferenceException when no component was ever added
            ' to the container.
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether disposing is True or False, and it comes after the container
        ' is released so that Form can then destroy its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
