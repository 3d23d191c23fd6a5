<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class L00_principale
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True; on the finalizer path
            ' (False) other managed objects may already be finalized and must not be touched. The
            ' null check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form always releases its handle and controls, even when
            ' disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As a Private Const, this value is visible only inside this class and its partial parts and
    ''' is fixed at compile time; changing it takes effect only after a rebuild.
    ''' </summary>
    Private Const NULLOLOC_generico As Double = 0.000001

    ''' <summary>
    ''' InitializeComponent must run before anything reads a control field; until then every
    ''' WithEvents field below is Nothing and any access throws NullReferenceException.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

End Class
