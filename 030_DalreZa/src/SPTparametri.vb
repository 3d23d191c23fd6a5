' Declares a form whose fields hold five tab pages, checkboxes whose name prefixes match the tabs,
' two buttons, a combo box and three radio buttons. The constructor builds these controls through
' InitializeComponent and then adjusts fonts, and Dispose releases the component container before
' disposing the base form.
Partial Public Class SPTparametri
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' This must run after InitializeComponent, because the controls it works on exist only
        ' once that call has created them.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container can be Nothing when no components were created, so the check avoids a null
        ' reference; disposing is False during finalization, when managed objects are not touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on every path, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers be bound to these fields with Handles clauses.
    ''' </summary>
    Friend WithEvents Tab_DensRel As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Fi As System.Windows.Forms.TabPage
    Friend WithEvents Tab_E As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Eu As System.Windows.Forms.TabPage
    Friend WithEvents Tab_G0 As System.Windows.Forms.TabPage
    Friend WithEvents Dr_Skempton As System.Windows.Forms.CheckBox
    Friend WithEvents Dr_Gibbs As System.Windows.Forms.CheckBox
    Friend WithEvents Dr_Meyerhof As System.Windows.Forms.CheckBox
    Friend WithEvents Dr_Bazaraa As System.Windows.Forms.CheckBox
    Friend WithEvents Dr_Cubrinowski As System.Windows.Forms.CheckBox
    Friend WithEvents Fi_Hatanaka As System.Windows.Forms.CheckBox
    Friend WithEvents Fi_Mitchell As System.Windows.Forms.CheckBox
    Friend WithEvents Fi_Peck As System.Windows.Forms.CheckBox
    Friend WithEvents Fi_DeMello As System.Windows.Forms.CheckBox
    Friend WithEvents ModE_Jamiol As System.Windows.Forms.CheckBox
    Friend WithEvents ModE_BeB As System.Windows.Forms.CheckBox
    Friend WithEvents ModE_Stroud As System.Windows.Forms.CheckBox
    Friend WithEvents Eu_Stroud As System.Windows.Forms.CheckBox
    Friend WithEvents G_Otha As System.Windows.Forms.CheckBox
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents dr_correlaz As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Radio buttons in the same container are mutually exclusive, so only one of these can be
    ''' checked at a time there.
    ''' </summary>
    Friend WithEvents Sc_dr_Skempton As System.Windows.Forms.RadioButton
    Friend WithEvents Sc_dr_GibbsHolts As System.Windows.Forms.RadioButton
    Friend WithEvents Sc_dr_Meyerhof As System.Windows.Forms.RadioButton
End Class
