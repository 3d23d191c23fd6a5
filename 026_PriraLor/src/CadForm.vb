' Designer half of a Windows Forms form, declaring controls from the MideVan library and three
' check boxes, and disposing its component container.
Imports MideVan

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CadForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call releases the container, and only when the designer created
        ' one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents c_cmd_coda As MideVan.AppCodaComandi
    Friend WithEvents c_cmd_ctr As MideVan.CtrCodaComandi
    Friend WithEvents c_inptast As MideVan.CtrTestoComandi
    Friend WithEvents c_tra_att_orto As System.Windows.Forms.CheckBox
    Friend WithEvents c_tra_att_din As System.Windows.Forms.CheckBox
    Friend WithEvents c_tra_att_pmed As System.Windows.Forms.CheckBox

    Private m_eventoff As Boolean

End Class
