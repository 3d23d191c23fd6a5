''' <summary>
''' Form per il dato Pilastri di tipo B.
''' Il codice di questo form è sviluppato in alcuni file separati.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents control below can be reached from anywhere in the assembly. Because
    ''' they are WithEvents, methods of this class can bind to their events with Handles clauses,
    ''' and assigning a new instance to one of these fields moves those handlers onto the new
    ''' control.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents rb_calcola_dimensioni As System.Windows.Forms.RadioButton
    Friend WithEvents rb_calcola_resist As System.Windows.Forms.RadioButton
    Friend WithEvents gb_calcola_resist As System.Windows.Forms.GroupBox
    Friend WithEvents cb_bmin_a As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_rminuti As System.Windows.Forms.TextBox
    Friend WithEvents bt_calcola_res As System.Windows.Forms.Button
    Friend WithEvents gb_calcola_dimensioni As System.Windows.Forms.GroupBox
    Friend WithEvents cb_bmin_a_ricav As System.Windows.Forms.ComboBox
    Friend WithEvents cb_rminuti As System.Windows.Forms.ComboBox
    Friend WithEvents bt_calcola_dim As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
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
    Friend WithEvents txt_nfuoco As System.Windows.Forms.TextBox
    Friend WithEvents lb_nfuoco As System.Windows.Forms.Label
    Friend WithEvents txt_nutiliz As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_ncalcol As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_omega_util As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_omega_calc As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Relazione As System.Windows.Forms.Button
    Friend WithEvents txt_descri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ErrorProvider shows an icon with a message beside whichever control it is given through
    ''' SetError, so one instance can flag input errors on several controls of the form.
    ''' </summary>
    Friend WithEvents Err_Prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'Flag Evento
    Private b_eventoff As Boolean
    'Variabili BK per Conferma & Annulla
    Private bk_pilB_nfuoco As Double
    ''' <summary>
    ''' Unlike bk_pilB_nfuoco, this field is an Integer, so a Double assigned to it is rounded to
    ''' the nearest even integer under implicit conversion. For example, 2.5 becomes 2 and 3.5
    ''' becomes 4.
    ''' </summary>
    Private bk_pilB_calcol As Integer

    Private bk_pilB_rminut As Module1.Resistenza
    Private bk_pilB_cls_ec As MideVan.NorNTC14gen08.ClasseCLS
    Private bk_pilB_cls_ac As Double
    Private bk_pilB_acc_ec As MideVan.NorNTC14gen08.ClasseBar
    Private bk_pilB_acc_as As Double

    ''' <summary>
    ''' Like any String field, this starts as Nothing until something is assigned, so code reading
    ''' it first must allow for Nothing.
    ''' </summary>
    Private bk_pilB_descri As String

    ' Var BK per Bmin_a
    Private bk_pilB_ba_015_01 As Module1.bmin_a_n015_omega01
    ''' <summary>
    ''' There are twelve fields here, each of its own Module1 type, one for every pairing of the
    ''' n015, n030, n050 and n070 suffixes with the omega01, omega05 and omega10 suffixes (4 × 3 =
    ''' 12).
    ''' </summary>
    Private bk_pilB_ba_015_05 As Module1.bmin_a_n015_omega05
    Private bk_pilB_ba_015_10 As Module1.bmin_a_n015_omega10
    Private bk_pilB_ba_030_01 As Module1.bmin_a_n030_omega01
    Private bk_pilB_ba_030_05 As Module1.bmin_a_n030_omega05
    Private bk_pilB_ba_030_10 As Module1.bmin_a_n030_omega10
    Private bk_pilB_ba_050_01 As Module1.bmin_a_n050_omega01
    Private bk_pilB_ba_050_05 As Module1.bmin_a_n050_omega05
    Private bk_pilB_ba_050_10 As Module1.bmin_a_n050_omega10
    Private bk_pilB_ba_070_01 As Module1.bmin_a_n070_omega01
    Private bk_pilB_ba_070_05 As Module1.bmin_a_n070_omega05
    Private bk_pilB_ba_070_10 As Module1.bmin_a_n070_omega10

    ''' <summary>
    ''' InitializeComponent runs first because every control field is Nothing until it is assigned.
    ''' Any setup added after that call can therefore rely on the controls existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the call when components is Nothing, which happens when the form holds no
        ' container-managed components. A disposing value of False means the call came from
        ' finalization, where other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whatever the branch above did, so the form's window handle
        ' and child controls are released in both the disposing and finalizing paths.
        MyBase.Dispose(disposing)
    End Sub

End Class
