' Declares the designer-managed half of the Cuneo3D_fin form: the controls it hosts and the
' disposal of its component container. The Dispose override releases the designer components and
' then hands off to the base Form cleanup, so the base cleanup runs even if the first step throws.
' Controls are declared Friend WithEvents, which lets event handlers in the class bind to them
' through Handles clauses. Two plain fields close the class: a Cuneo3D reference and a Boolean
' flag, both visible to every part of the partial class.
Imports IS_MideVanBase.utl
Imports IS_MideVanBase.utl.DB
Imports MideVan


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees MyBase.Dispose still runs if disposing a component throws.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched; components is Nothing when the designer created no
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base Form disposal runs last, after the owned components are released, and gets the
            ' same disposing flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Text boxes and labels come in pairs that share a number and a su or giu suffix, e.g.
    ''' txt1_fs_su with lb1_fs_su.
    ''' </summary>
    Friend WithEvents txt2_fs_su As System.Windows.Forms.TextBox
    Friend WithEvents lb2_fs_su As System.Windows.Forms.Label
    Friend WithEvents txt1_fs_giu As System.Windows.Forms.TextBox
    Friend WithEvents lb1_fs_giu As System.Windows.Forms.Label
    Friend WithEvents txt1_fs_su As System.Windows.Forms.TextBox
    Friend WithEvents lb1_fs_su As System.Windows.Forms.Label
    Friend WithEvents lb4_fs_giu As System.Windows.Forms.Label
    Friend WithEvents lb3_fs_giu As System.Windows.Forms.Label
    Friend WithEvents lb2_fs_giu As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' CtrNumero controls come from the imported MideVan namespace, each declared next to a Label
    ''' field.
    ''' </summary>
    Friend WithEvents c_coeff_gammaW As MideVan.CtrNumero
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_forza As MideVan.CtrNumero
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_gamma As MideVan.CtrNumero
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_fs As MideVan.CtrNumero
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_phi As MideVan.CtrNumero
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents c_coeff_c As MideVan.CtrNumero
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' cb_fs1 through cb_fs5 and the cb_fs5_ variants are check boxes; lb_fs_1 to lb_fs_5 below are
    ''' labels with matching numbers.
    ''' </summary>
    Friend WithEvents cb_fs4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs5_AcP As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs5_AcG As System.Windows.Forms.CheckBox
    Friend WithEvents lb5_fs_giu As System.Windows.Forms.Label
    Friend WithEvents txt5_fs_giu As System.Windows.Forms.TextBox
    Friend WithEvents txt5_fs_su As System.Windows.Forms.TextBox
    Friend WithEvents lb5_fs_su As System.Windows.Forms.Label
    Friend WithEvents tx_fs_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cb_fs5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fs5_Fo As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown values are Decimal and stay within the Minimum and Maximum set at design time.
    ''' </summary>
    Friend WithEvents Nu_fs5_AcP_prc As System.Windows.Forms.NumericUpDown
    Friend WithEvents Nu_fs5_AcG_prc As System.Windows.Forms.NumericUpDown
    Friend WithEvents lb_fs_5 As System.Windows.Forms.Label
    Friend WithEvents lb_fs_4 As System.Windows.Forms.Label
    Friend WithEvents lb_fs_3 As System.Windows.Forms.Label
    Friend WithEvents lb_fs_2 As System.Windows.Forms.Label
    Friend WithEvents lb_fs_1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

    ''' <summary>
    ''' Holds the Cuneo3D instance the form works with; it stays Nothing until assigned, so any code
    ''' reading it needs it set first.
    ''' </summary>
    Dim m_cuneo As Cuneo3D
    ''' <summary>
    ''' VB initializes Boolean fields to False, so this flag starts off until something sets it.
    ''' </summary>
    Dim m_eventoff As Boolean

End Class
