' Declares the designer half of a Windows Forms user control: a public event, a Boolean field and
' Friend WithEvents fields for its child controls, which are numeric inputs, check boxes, radio
' buttons, panels, tab pages, labels, buttons and an image list. Dispose frees the component
' container and then always runs the base disposal. No handlers or logic for these fields appear
' here, so any Handles clauses must live in the other half of the partial class.
Imports System.ComponentModel
'--------------------------------------------------------------------------------------------------
' CtrStratigrafia: controllo stratigrafia
'--------------------------------------------------------------------------------------------------
<DefaultEvent("ISDatoCambiato")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CtrCtlStratigrafia : Inherits System.Windows.Forms.UserControl
  ''' <summary>
  ''' The DefaultEvent attribute on the class makes ISDatoCambiato the event the form designer picks
  ''' when the control is double-clicked.
  ''' </summary>
  Public Event ISDatoCambiato As ISDatoCambiatoEventHandler
  ''' <summary>
  ''' Like any VB Boolean field, this starts out False.
  ''' </summary>
  Private m_eventoff As Boolean
  '
  Private m_mut As Modalita

  '
  Private m_str As CtlStratigrafia

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when components.Dispose throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not on the finalizer
            ' path, and only when the designer actually created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Most CtrNumero inputs come paired with a CheckBox that has the same base name plus "_def".
    ''' Keep that pairing when adding a field.
    ''' </summary>
    Friend WithEvents c_stra_modeuter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_modeuter As CtrNumero
    Friend WithEvents c_stra_conu1ter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_conu1ter As CtrNumero
    Friend WithEvents c_stra_modg1ter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_modg1ter As CtrNumero
    Friend WithEvents c_stra_mode1ter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_mode1ter As CtrNumero
    Friend WithEvents c_iml_tabter As System.Windows.Forms.ImageList
    Friend WithEvents c_stra_rqdter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_rqdter As CtrNumero
    Friend WithEvents c_pan_ter2 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter1 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter0 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter4 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter3 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter5 As System.Windows.Forms.Panel
    Friend WithEvents c_stra_liqter_def As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This setting uses a Yes/No pair of RadioButtons instead of a CtrNumero, next to the same
    ''' kind of "_def" check box.
    ''' </summary>
    Friend WithEvents c_stra_liqter_no As System.Windows.Forms.RadioButton
    Friend WithEvents c_stra_liqter_si As System.Windows.Forms.RadioButton
    Friend WithEvents c_tabter2 As System.Windows.Forms.TabPage
    Friend WithEvents c_panter6 As System.Windows.Forms.Panel
    Friend WithEvents c_stra_vester As CtrNumero
    Friend WithEvents c_stra_vester_def As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The c_ctu, c_pfd and c_ctl inputs each have a Label field and no "_def" check box.
    ''' </summary>
    Friend WithEvents c_ctu_lbl As System.Windows.Forms.Label
    Friend WithEvents c_ctu As CtrNumero
    Friend WithEvents c_pfd_lbl As System.Windows.Forms.Label
    Friend WithEvents c_pfd As CtrNumero
    ''' <summary>
    ''' These three buttons are declared WithEvents so that Handles clauses can attach their Click
    ''' handlers.
    ''' </summary>
    Friend WithEvents c_str_ins As System.Windows.Forms.Button
    Friend WithEvents c_str_giu As System.Windows.Forms.Button
    Friend WithEvents c_str_su As System.Windows.Forms.Button
    Friend WithEvents c_tabter4 As System.Windows.Forms.TabPage
    Friend WithEvents c_pan_ter7 As System.Windows.Forms.Panel
    Friend WithEvents c_pan_ter6 As System.Windows.Forms.Panel
    Friend WithEvents c_stra_wpter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_wlter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_wpter As CtrNumero
    Friend WithEvents c_stra_wlter As CtrNumero
    Friend WithEvents c_stra_d50ter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_d50ter As CtrNumero
    Friend WithEvents c_stra_drter_def As System.Windows.Forms.CheckBox
    Friend WithEvents c_stra_drter As CtrNumero
    Friend WithEvents c_ctl_lbl As System.Windows.Forms.Label
    Friend WithEvents c_ctl As CtrNumero

End Class
'--------------------------------------------------------------------------------------------------
' CtrStratigrafia: controllo stratigrafia
'--------------------------------------------------------------------------------------------------
