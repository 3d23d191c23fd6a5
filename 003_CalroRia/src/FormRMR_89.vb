' Declares part of a Windows Form with a tab control of four pages, labels and five radio buttons,
' all created by InitializeComponent. The constructor builds the controls and then passes the form
' to ScalaFontDpi with 96. Dispose releases the component container before the base form.
Imports MideVan.WGui
Imports MideVan.Strumenti.Classi

Partial Public Class FormRMR_89
    Inherits System.Windows.Forms.Form

    Dim disattiva As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class attach to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton

#Region "Inizializzazione"
    ''' <summary>
    ''' InitializeComponent must run first so the controls already exist when the form is passed to
    ''' ScalaFontDpi.
    ''' </summary>
    Sub New()


        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ScalaFontDpi(Me, 96)
    End Sub
#End Region

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, so the managed container is
        ' left alone. The Nothing check covers a form with no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#Region "CRITERI FORMAZIONE"
    ''' <summary>
    ''' As Boolean fields, these six flags start as False when the form is created.
    ''' </summary>
    Private m_cb_1 As Boolean
    Private m_cb_2 As Boolean
    Private m_cb_3 As Boolean
    Private m_cb_4 As Boolean
    Private m_cb_5 As Boolean
    Private m_cb_6 As Boolean
#End Region
End Class
