' Declares the designer half of a Windows Forms form class. Its controls are held in Friend
' WithEvents fields, so any method with a Handles clause on them is attached to that control's
' events. A block of private fields holds values of plain and library-defined types alongside
' those controls. The constructor must run InitializeComponent before any control field is used,
' and the Dispose override releases the component container before handing off to the base form.
Imports MideVan.NorNTC14gen08

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field is Nothing until InitializeComponent assigns it. Assigning a new
    ''' control to the field moves any Handles-bound handlers from the old instance to the new one,
    ''' so handlers survive if a control is replaced at run time.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_nresist As System.Windows.Forms.TextBox
    Friend WithEvents lb_nresist As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_piulati As System.Windows.Forms.RadioButton
    Friend WithEvents rb_solounlato As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents bt_calcola1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents txt_rminuti_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents bt_calcola2 As System.Windows.Forms.Button
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents txt_rminuti As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_lungh As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_largh As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_fyd As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_as As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cb_tipoacc As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_fcd As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_ac As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cb_classecls As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents barra As System.Windows.Forms.Panel
    ''' <summary>
    ''' An ErrorProvider can attach an error icon and message to individual controls on this form,
    ''' such as the text boxes above, without opening a dialog.
    ''' </summary>
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents cb_rminuti_1 As System.Windows.Forms.ComboBox
    Friend WithEvents txt_axis As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_bmin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_nfuoco As System.Windows.Forms.TextBox
    Friend WithEvents lb_nfuoco As System.Windows.Forms.Label
    Friend WithEvents txt_mufiutilizzato As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_muficalcolato As System.Windows.Forms.TextBox
    Friend WithEvents Calcola_fattore As System.Windows.Forms.Button
    Friend WithEvents lb_muficalcolato As System.Windows.Forms.Label
    Friend WithEvents cb_bmin_a As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cb_bmin_a_ricav As System.Windows.Forms.ComboBox
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents txt_numbarre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Formula As System.Windows.Forms.Button
    ''' <summary>
    ''' The save dialog is kept as a form field, so its settings persist between uses while the form
    ''' is alive.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RelazioneFormula As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Tabella As System.Windows.Forms.Button

    ''' <summary>
    ''' This Boolean starts as False when the form is created, because no initializer is given here.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' None of these bk_pilA_ fields has an initializer, so each starts at its type's default:
    ''' numeric fields are zero, the String is Nothing, and the Module1 and library-typed fields
    ''' take their own type's default value.
    ''' </summary>
    Private bk_pilA_nfuoco As Double
    Private bk_pilA_nresis As Double
    Private bk_pilA_nrlati As Integer
    Private bk_pilA_calcol As Integer
    Private bk_pilA_bminim As Double
    Private bk_pilA_coprif As Double
    ''' <summary>
    ''' The field types are qualified differently: this one goes through Module1, while the next is
    ''' written with the full namespace even though that namespace is imported at the top of the
    ''' file.
    ''' </summary>
    Private bk_pilA_rminut As Module1.Resistenza
    Private bk_pilA_cls_ec As MideVan.NorNTC14gen08.ClasseCLS
    Private bk_pilA_cls_ac As Double
    Private bk_pilA_acc_ec As MideVan.NorNTC14gen08.ClasseBar
    Private bk_pilA_acc_as As Double
    Private bk_pilA_lunghe As Double
    Private bk_pilA_larghe As Double
    Private bk_pilA_ba_02 As Module1.bmin_a_mu02
    Private bk_pilA_ba_05 As Module1.bmin_a_mu05
    Private bk_pilA_ba_07 As Module1.bmin_a_mu07_pl
    Private bk_pilA_ba_1l As Module1.bmin_a_mu07_1l
    Private bk_pilA_descri As String

    ''' <summary>
    ''' InitializeComponent must be the first thing the constructor does, since every control field
    ''' above stays Nothing until that call creates and assigns it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True, which is the Dispose() path
        ' rather than finalization. The Nothing check guards against forms whose container was
        ' never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If, so the Form's own cleanup runs on both the disposing
        ' and the finalizer paths.
        MyBase.Dispose(disposing)
    End Sub

End Class
