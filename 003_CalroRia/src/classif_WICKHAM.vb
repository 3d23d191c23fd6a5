' Declares the designer-maintained half of a Windows Forms form as a partial class, so the rest of
' its code can live in another part of the same class. Every control is a WithEvents field, which
' lets handler methods elsewhere in the class bind to control events with Handles clauses. The
' radio buttons bt_C1_r_c and bt_C2_r_c are named by a group, a row from 1 to 4 and a column from
' 1 to 3, alongside the separate rb_rmr and rb_q buttons and their labels. Four private Boolean
' flags hold state shared across the class, and Dispose releases the components container before
' the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class classif_WICKHAM
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    ''' <summary>
    ''' Only the controls parented to these two group boxes are grouped by them; a field declaration
    ''' alone places no control inside either box.
    ''' </summary>
    Friend WithEvents gb_C2 As System.Windows.Forms.GroupBox
    Friend WithEvents gb_C1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Windows Forms makes radio buttons mutually exclusive only among siblings of the same
    ''' container, so which of these options exclude each other depends on where they are parented,
    ''' not on the row and column in their names.
    ''' </summary>
    Friend WithEvents bt_C1_3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents bt_C1_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents bt_C1_4_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C1_4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents bt_C2_4_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_4_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_4_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents bt_C2_3_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_3_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_C2_1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents bt_C2_1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents lb_rmr As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the grid buttons, rb_rmr and rb_q only exclude each other, or any other radio button,
    ''' if they share a parent container.
    ''' </summary>
    Friend WithEvents rb_rmr As System.Windows.Forms.RadioButton
    Friend WithEvents lb_errore As System.Windows.Forms.Label
    Friend WithEvents lb_q As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents rb_q As System.Windows.Forms.RadioButton

    ' flag per definizione delle classi principali
    Private m_cka_cec As Boolean
    ''' <summary>
    ''' Boolean fields start as False in Visual Basic, so all four flags read False until some code
    ''' assigns them.
    ''' </summary>
    Private m_ckb_cec As Boolean
    Private m_ckc_cec As Boolean
    Private m_ckrel_cec As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, where disposing is True, and only
        ' when it was created; a finalizer pass skips it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own window and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
