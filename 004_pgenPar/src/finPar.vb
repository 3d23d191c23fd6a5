' Designer-generated half of a Windows Forms user control that declares its child controls, two
' integer flags, a counter with an index array, and two font colours. The controls are fifteen
' column labels and fifteen link labels numbered 00 to 14, three rows of index/value/description
' text boxes, a vertical scroll bar, a tree view, and buttons, a checkbox and a text box. The
' constructor builds them through InitializeComponent, and Dispose releases the designer's
' component container before the base control.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class finPar
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and only if it was ever
            ' created.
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
    ''' WithEvents lets handlers in the class's other code bind to these controls with Handles
    ''' clauses, and the text boxes come in triples for rows 00, 01 and 02.
    ''' </summary>
    Friend WithEvents c_descr02 As System.Windows.Forms.TextBox
    Friend WithEvents c_valore02 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice02 As System.Windows.Forms.TextBox
    Friend WithEvents c_descr01 As System.Windows.Forms.TextBox
    Friend WithEvents c_valore01 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice01 As System.Windows.Forms.TextBox
    Friend WithEvents c_descr00 As System.Windows.Forms.TextBox
    Friend WithEvents c_valore00 As System.Windows.Forms.TextBox
    Friend WithEvents c_indice00 As System.Windows.Forms.TextBox
    Friend WithEvents c_scroollbar As System.Windows.Forms.VScrollBar
    Friend WithEvents menu_c As System.Windows.Forms.TreeView
    Friend WithEvents accetta_c As System.Windows.Forms.Button
    Friend WithEvents annulla_c As System.Windows.Forms.Button
    Friend WithEvents salva_c As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The labels c_col00 to c_col14 number fifteen, matching MAXRIGHE.
    ''' </summary>
    Friend WithEvents c_col00 As System.Windows.Forms.Label
    Friend WithEvents c_col14 As System.Windows.Forms.Label
    Friend WithEvents c_col13 As System.Windows.Forms.Label
    Friend WithEvents c_col12 As System.Windows.Forms.Label
    Friend WithEvents c_col11 As System.Windows.Forms.Label
    Friend WithEvents c_col10 As System.Windows.Forms.Label
    Friend WithEvents c_col09 As System.Windows.Forms.Label
    Friend WithEvents c_col08 As System.Windows.Forms.Label
    Friend WithEvents c_col07 As System.Windows.Forms.Label
    Friend WithEvents c_col06 As System.Windows.Forms.Label
    Friend WithEvents c_col05 As System.Windows.Forms.Label
    Friend WithEvents c_col04 As System.Windows.Forms.Label
    Friend WithEvents c_col03 As System.Windows.Forms.Label
    Friend WithEvents c_col02 As System.Windows.Forms.Label
    Friend WithEvents c_col01 As System.Windows.Forms.Label
    Friend WithEvents titolo_c As System.Windows.Forms.LinkLabel
    Friend WithEvents UltimoNodo_c As System.Windows.Forms.Label
    ''' <summary>
    ''' The link labels c_parametro00 to c_parametro14 also number fifteen.
    ''' </summary>
    Friend WithEvents c_parametro00 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro14 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro13 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro12 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro11 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro10 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro09 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro08 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro07 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro06 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro05 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro04 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro03 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro02 As System.Windows.Forms.LinkLabel
    Friend WithEvents c_parametro01 As System.Windows.Forms.LinkLabel
    Friend WithEvents reimposta_c As System.Windows.Forms.Button
    Friend WithEvents simboli_c As System.Windows.Forms.TextBox

    Private Const TITOLOLOC As String = "FINPAR"

    ''' <summary>
    ''' Fifteen is the count of numbered 00 to 14 controls in each of the label and link-label sets.
    ''' </summary>
    Private Const MAXRIGHE As Integer = 15

    ''' <summary>
    ''' Both public flags start at 1 and can be read or changed from outside the control.
    ''' </summary>
    Public PrimaEsecuzione As Integer = 1
    Public disattClickLoc As Integer = 1

    Private npaSM As Integer = 0
    ''' <summary>
    ''' An upper bound of 40 gives 41 elements, indices 0 to 40, all zero at start, while npaSM
    ''' starts at zero.
    ''' </summary>
    Private ppaSM(40) As Integer

    ''' <summary>
    ''' Two font colours, black and brown, are kept as fields.
    ''' </summary>
    Private colFontOK As Color = Color.Black
    Private colFontNO As Color = Color.Brown

    ''' <summary>
    ''' InitializeComponent must run first, since until then every control field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
