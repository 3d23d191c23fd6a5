' Holds the designer-managed part of a Windows Forms window: the constructor, disposal, and Friend
' WithEvents fields for every panel, combo box, text box, label, check box, radio button, list
' box, button, scroll bar, tooltip and PowerPacks rectangle shape on the form. New runs
' InitializeComponent before returning, and every control field is Nothing until that call has
' run. Many controls come in numbered series: ten rows numbered 00 to 09, five groups numbered 00
' to 04 of text box, label, combo box and text box, and three series of text boxes numbered 0 to
' 2. Dispose releases the components container and then lets the base Form tear down its child
' controls. The Imports of System.Drawing.Color, System.Math and System.String bring their shared
' members into scope, so colour names, math functions and String helpers can be written
' unqualified anywhere in the class.
Imports System.IO.File
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports System.String
Imports System.Math
Imports Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NI00_principale
#Region " Variabili: oggetti, dati, costanti "

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The value 10 equals the number of controls in each series numbered 00 to 09: c_nome, c_nses,
    ''' c_indice, c_des, c_tipver and c_selCas each have exactly ten members. If a row is added or
    ''' removed in any of these series, this constant should be kept equal to the new count.
    ''' </summary>
    Private Const NI40_NRORIG_CASI As Integer = 10

    ''' <summary>
    ''' Container for non-control components that need disposal. It can stay Nothing, which is why
    ''' Dispose tests it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared as an Integer rather than a Boolean and starts at 1, so code that reads it sees the
    ''' non-zero state before anything resets it.
    ''' </summary>
    Private ni41_disattivaclick As Integer = 1
#End Region
#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' The constructor does nothing beyond InitializeComponent, so any setup that needs the
    ''' controls must come after this call, or in a Load handler, and never before it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when only user code is being
    ''' debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that the base Form's disposal runs even if disposing the
        ' components container throws.
        Try
            ' Managed components are released only when disposing is True, meaning Dispose was
            ' called explicitly. When it is False the call comes from finalization, and other
            ' managed objects may already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call is passed the same disposing flag, so the Form releases its window
            ' handle and child controls in both cases.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses. Assigning
    ''' a new instance to a field detaches the handlers from the old object and attaches them to the
    ''' new one. Friend access exposes every control to other code in the same assembly.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents c_nroastebase As System.Windows.Forms.ComboBox
    Friend WithEvents c_nodipundes As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanominodi As System.Windows.Forms.TextBox
    Friend WithEvents c_nomeastabase00 As System.Windows.Forms.TextBox
    Friend WithEvents c_labelastabase00 As System.Windows.Forms.Label
    Friend WithEvents c_astepundes00 As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanomiaste00 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_nomenodobase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents c_nomeastabase04 As System.Windows.Forms.TextBox
    Friend WithEvents c_labelastabase04 As System.Windows.Forms.Label
    Friend WithEvents c_astepundes04 As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanomiaste04 As System.Windows.Forms.TextBox
    Friend WithEvents c_nomeastabase03 As System.Windows.Forms.TextBox
    Friend WithEvents c_labelastabase03 As System.Windows.Forms.Label
    Friend WithEvents c_astepundes03 As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanomiaste03 As System.Windows.Forms.TextBox
    Friend WithEvents c_nomeastabase02 As System.Windows.Forms.TextBox
    Friend WithEvents c_labelastabase02 As System.Windows.Forms.Label
    Friend WithEvents c_astepundes02 As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanomiaste02 As System.Windows.Forms.TextBox
    Friend WithEvents c_nomeastabase01 As System.Windows.Forms.TextBox
    Friend WithEvents c_labelastabase01 As System.Windows.Forms.Label
    Friend WithEvents c_astepundes01 As System.Windows.Forms.ComboBox
    Friend WithEvents c_stringanomiaste01 As System.Windows.Forms.TextBox
    Friend WithEvents selezPerDescr_c As System.Windows.Forms.RadioButton
    Friend WithEvents selezPerNome_c As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents c_tipver09 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver08 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver07 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver06 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver05 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver04 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver03 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver02 As System.Windows.Forms.TextBox
    Friend WithEvents c_tipver01 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents c_tipver00 As System.Windows.Forms.TextBox
    Friend WithEvents c_selCas09 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas08 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas07 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas06 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas05 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas04 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas03 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas02 As System.Windows.Forms.CheckBox
    Friend WithEvents c_selCas01 As System.Windows.Forms.CheckBox
    Friend WithEvents c_des09 As System.Windows.Forms.TextBox
    Friend WithEvents c_des08 As System.Windows.Forms.TextBox
    Friend WithEvents c_des07 As System.Windows.Forms.TextBox
    Friend WithEvents c_des06 As System.Windows.Forms.TextBox
    Friend WithEvents c_des05 As System.Windows.Forms.TextBox
    Friend WithEvents c_des04 As System.Windows.Forms.TextBox
    Friend WithEvents c_des03 As System.Windows.Forms.TextBox
    Friend WithEvents c_des02 As System.Windows.Forms.TextBox
    Friend WithEvents c_des01 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents c_des00 As System.Windows.Forms.TextBox
    Friend WithEvents c_Vscroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents c_indice09 As System.Windows.Forms.Label
    Friend WithEvents c_nses09 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome09 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice08 As System.Windows.Forms.Label
    Friend WithEvents c_nses08 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome08 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice07 As System.Windows.Forms.Label
    Friend WithEvents c_nses07 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome07 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice06 As System.Windows.Forms.Label
    Friend WithEvents c_nses06 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome06 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice05 As System.Windows.Forms.Label
    Friend WithEvents c_nses05 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome05 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice04 As System.Windows.Forms.Label
    Friend WithEvents c_nses04 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome04 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice03 As System.Windows.Forms.Label
    Friend WithEvents c_nses03 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome03 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice02 As System.Windows.Forms.Label
    Friend WithEvents c_nses02 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome02 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice01 As System.Windows.Forms.Label
    Friend WithEvents c_nses01 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome01 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents c_indice00 As System.Windows.Forms.Label
    Friend WithEvents c_nses00 As System.Windows.Forms.TextBox
    Friend WithEvents c_nome00 As System.Windows.Forms.TextBox
    Friend WithEvents c_selCas00 As System.Windows.Forms.CheckBox
    Friend WithEvents c_nrocas As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_soltot As System.Windows.Forms.TextBox
    Friend WithEvents c_titoloTabella As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The ListBox is the only list control declared here, so any tabular text shown on the form
    ''' must be added to it as individual string items.
    ''' </summary>
    Friend WithEvents c_tabellarisultati As System.Windows.Forms.ListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_sesOper As System.Windows.Forms.ComboBox
    Friend WithEvents betatest_c As System.Windows.Forms.Label
    Friend WithEvents annulla_c As System.Windows.Forms.Button
    Friend WithEvents chiudi_c As System.Windows.Forms.Button
    Friend WithEvents esegui_c As System.Windows.Forms.Button
    Friend WithEvents soloNodoBase_c As System.Windows.Forms.RadioButton
    Friend WithEvents c_dischema As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_assiris_ori2 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_ori1 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_ori0 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents c_assiris_Y2 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_Y1 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_Y0 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_X2 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_X1 As System.Windows.Forms.TextBox
    Friend WithEvents c_assiris_X0 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents c_rifris_fine As System.Windows.Forms.RadioButton
    Friend WithEvents c_rifris_inizio As System.Windows.Forms.RadioButton
    Friend WithEvents c_rifris_nomeasta As System.Windows.Forms.TextBox
    Friend WithEvents c_rifris_dato As System.Windows.Forms.RadioButton
    Friend WithEvents c_rifris_astapilota As System.Windows.Forms.RadioButton
    Friend WithEvents c_rifris_globale As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents c_rifris_coordsuNodobase As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' c_copiaExcel, c_copTesto and the c_copIncludiMassimi check box are declared next to each
    ''' other, but this declaration alone does not tie the check box to either button; any link
    ''' between them must come from event handlers.
    ''' </summary>
    Friend WithEvents c_copiaExcel As System.Windows.Forms.Button
    Friend WithEvents c_rifris_reazioni As System.Windows.Forms.CheckBox
    Friend WithEvents c_aggiorna_3d As System.Windows.Forms.Button
    Friend WithEvents c_massimi As System.Windows.Forms.CheckBox
    Friend WithEvents c_copTesto As System.Windows.Forms.Button
    Friend WithEvents c_copIncludiMassimi As System.Windows.Forms.CheckBox
    Friend WithEvents c_casi_slu As System.Windows.Forms.Button
    ''' <summary>
    ''' ToolTip derives from Component, not Control, so it is not released through the form's
    ''' Controls tree. It relies on the components container for disposal.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents manuale_c As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShapeContainer and RectangleShape come from the Microsoft.VisualBasic.PowerPacks library,
    ''' which the project must reference for this form to compile. The three rectangle shapes are
    ''' drawn only while hosted in a ShapeContainer.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents c_descrizione As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' salva_c and apri_c are the final fields; any control added in the designer gets a new Friend
    ''' WithEvents declaration in this region.
    ''' </summary>
    Friend WithEvents salva_c As System.Windows.Forms.Button
    Friend WithEvents apri_c As System.Windows.Forms.Button

#End Region

End Class
