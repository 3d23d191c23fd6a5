' Declares the program's main window as a class deriving from Form and holds references to its
' interface elements: menu items, two tool strips with buttons and separators, a label, a combo
' box, colour, open and save dialogs, a context menu strip, two tooltip components and a control
' of type MideVan.AppMsgMessageBox. Every control field is Friend WithEvents, so any code in the
' same assembly can reach it, and handlers bound with Handles clauses follow whatever instance the
' field currently holds. A few private numeric and string fields follow the controls. The Imports
' bring members of the listed namespaces and modules into scope unqualified. Because FunzioniCAD
' is imported from both IS_Esterni and IS_Risorse, a member name defined in both must be written
' qualified, or the reference is ambiguous.
Imports IS_Risorse.FunzioniGrafiche
Imports IS_Risorse.MetodiMatematici
Imports IS_Norme.Generale
Imports IS_Geotecnica.Generale
Imports IS_MideVan.OmniaEST2016
Imports IS_MideVan.MideVan
Imports IS_Esterni.FunzioniCAD
Imports IS_Risorse.FunzioniCAD
Imports IS_Esterni.FunzioniDXF
Imports IS_MideVan.MideVanRel

'-----------------------------------------------------------
' Modulo Principale del programma
'-----------------------------------------------------------
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field is wrapped by VB in a property. Assigning a new instance detaches
    ''' every Handles-bound handler from the old object and attaches it to the new one, so replacing
    ''' a control by assignment keeps its event wiring.
    ''' </summary>
    Friend WithEvents SalvaImmagineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerticiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumeroVerticiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinateVerticiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StrisceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisualizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaratteristicheToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuperficiGenerateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaggiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagliaCentriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RisultatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RiassuntoCalcoloToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuperficiFsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MappaFsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiltroSuperficiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfrontoFsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagrammaTensioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContattiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvioFilePerAssistenzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModalitàDEMOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A button's position on screen comes from its place in its strip's Items collection, not from
    ''' the order of these declarations, so reordering the fields here changes nothing visible.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Nuovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Apri As System.Windows.Forms.ToolStripButton
    Friend WithEvents Salva As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Annulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatiGenerali As System.Windows.Forms.ToolStripButton
    Friend WithEvents Normativa As System.Windows.Forms.ToolStripButton
    Friend WithEvents InserimentoStrati As System.Windows.Forms.ToolStripButton
    Friend WithEvents Falda As System.Windows.Forms.ToolStripButton
    Friend WithEvents CoordinateStrati As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' VB accepts accented letters such as à in identifiers. Names like ProprietàTerreni must
    ''' therefore be written with the accent wherever they are referenced, although letter case does
    ''' not matter.
    ''' </summary>
    Friend WithEvents ProprietàTerreni As System.Windows.Forms.ToolStripButton
    Friend WithEvents AssegnaProprietà As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Carichi As System.Windows.Forms.ToolStripButton
    Friend WithEvents EliminaCarichi As System.Windows.Forms.ToolStripButton
    Friend WithEvents Interventi As System.Windows.Forms.ToolStripButton
    Friend WithEvents EliminaInterventi As System.Windows.Forms.ToolStripButton
    Friend WithEvents ScaviRinterri As System.Windows.Forms.ToolStripButton
    Friend WithEvents EliminaScaRin As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GeneraliCalcolo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Elabora As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreaRelazione As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Contatti As System.Windows.Forms.ToolStripButton
    Friend WithEvents Manuale As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColoreSfondo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Calcolatrice As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripLabel shows text on the strip and cannot take keyboard focus. Writing to its Text
    ''' property updates the display without moving focus away from the control the user is working
    ''' in.
    ''' </summary>
    Friend WithEvents lb_puntatore As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripComboBox hosts a standard ComboBox. Its SelectedIndex is -1 when nothing is
    ''' chosen, so code reading the selection has to handle that case before using it as an index.
    ''' </summary>
    Friend WithEvents cb_metodi As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' ColorDialog.ShowDialog returns DialogResult.OK only when the user confirms. On Cancel the
    ''' Color property keeps its previous value, so the result must be checked before the colour is
    ''' applied.
    ''' </summary>
    Friend WithEvents dlg_colore As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' One ToolTip component can attach text to many controls through SetToolTip. ttp_puntatore and
    ''' ToolTip1 are separate components, each with its own delay and activation settings, so
    ''' changing one leaves the other unaffected.
    ''' </summary>
    Friend WithEvents ttp_puntatore As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' FileName on either dialog is meaningful only after ShowDialog returns DialogResult.OK. By
    ''' default SaveFileDialog asks before overwriting an existing file, and OpenFileDialog requires
    ''' the chosen file to exist.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' A ContextMenuStrip opens only when shown explicitly or when a control's ContextMenuStrip
    ''' property refers to it. Declaring it here does not attach it to any control.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChiudiFunzioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OttimizzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomFinestraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MisuraDistanzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProprietàStratoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàFaldaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàTiranteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaTiranteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàTerraRinforzataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaTerraRinforzataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàMuroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaMuroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàCaricoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaCaricoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàGradonaturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaGradonaturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàPalificataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaPalificataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProprietàRinterroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaRinterroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Polilinea As System.Windows.Forms.ToolStripButton
    Friend WithEvents Taglia As System.Windows.Forms.ToolStripButton
    Friend WithEvents SpostaPunto As System.Windows.Forms.ToolStripButton
    Friend WithEvents EliminaPunto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents VisualizzaStrisce As System.Windows.Forms.ToolStripButton
    Friend WithEvents CaratteristicheStrisce As System.Windows.Forms.ToolStripButton
    Friend WithEvents SuperficiGenerate As System.Windows.Forms.ToolStripButton
    Friend WithEvents VisualizzaRaggi As System.Windows.Forms.ToolStripButton
    Friend WithEvents VMagliaCentri As System.Windows.Forms.ToolStripButton
    Friend WithEvents Riassunto As System.Windows.Forms.ToolStripButton
    Friend WithEvents SuperficiFs As System.Windows.Forms.ToolStripButton
    Friend WithEvents MappaFs As System.Windows.Forms.ToolStripButton
    Friend WithEvents FiltroSuperfici As System.Windows.Forms.ToolStripButton
    Friend WithEvents DiagrTensioni As System.Windows.Forms.ToolStripButton
    Friend WithEvents Confronta As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' VB identifiers are case-insensitive, so toolStripSeparator14 is the same name as
    ''' ToolStripSeparator14. No second field spelled with a capital T can be declared in this
    ''' class.
    ''' </summary>
    Friend WithEvents toolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PolilineaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AggiungiPuntoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpostaPuntoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaPuntoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Vertici As System.Windows.Forms.ToolStripButton
    Friend WithEvents NumeroVertici As System.Windows.Forms.ToolStripButton
    Friend WithEvents CoordVertici As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpzioniDisegno As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrigineAssi As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrigineAssiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssiLimiti As System.Windows.Forms.ToolStripButton
    Friend WithEvents AssiLimitiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaStrati As System.Windows.Forms.ToolStripButton
    Friend WithEvents EliminaStratiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m_stru_opz As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The type of c_msg_box comes from MideVan rather than System.Windows.Forms. WithEvents only
    ''' requires it to be a class type, and any events that type declares can be handled with
    ''' Handles c_msg_box.
    ''' </summary>
    Friend WithEvents c_msg_box As MideVan.AppMsgMessageBox
    Friend WithEvents FsMinimo1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FsMinimoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpzioniDisegnoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalcolatriceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoordinateFaldaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three fields name ToolStripButton and ToolStripMenuItem without a namespace, so the
    ''' names resolve through imports. If an imported namespace or module defined a type with the
    ''' same name, the declaration would become ambiguous and the fully qualified
    ''' System.Windows.Forms form would be needed.
    ''' </summary>
    Friend WithEvents CoordinateFalda As ToolStripButton
    Friend WithEvents NomeInfo As ToolStripButton
    Friend WithEvents NomeInfoToolStripMenuItem As ToolStripMenuItem

    '
    '  variabili private
    '
    '#Disign# gestione disegno
    '
    ' flag di attivazione degli eventi


    ' gestione schermo a tutto schermo

    ' gestione comandi
    Private f_funatt As NumeroFunzione

    ''' <summary>
    ''' As class fields without initializers, f_indat and the integers below start at 0 and the
    ''' doubles at 0.0. A read before the first assignment therefore yields zero rather than an
    ''' error.
    ''' </summary>
    Private f_indat As Integer
    ''' <summary>
    ''' Each name on these lines has its own As clause, so both variables get the stated type. Their
    ''' values persist between calls because they belong to the form instance, not to a method.
    ''' </summary>
    Private f_d0 As Double, f_d1 As Double
    Private f_i0 As Integer, f_i1 As Integer
    ''' <summary>
    ''' Unlike the numeric fields, f_s0 and f_s1 start as Nothing. VB operators such as = and &amp;
    ''' treat Nothing like an empty string, but calling an instance member such as Length before the
    ''' first assignment throws NullReferenceException.
    ''' </summary>
    Private f_s0 As String, f_s1 As String

    ' gestione file

    '
End Class
