' Builds the form, then on an Annulla click runs BackUpRipristina with b_eventoff held True and
' clears the flag afterward.
Imports MideVan.SDaVar
Imports MideVan

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, so the flag is already set before the first Annulla click.
    ''' </summary>
    Dim b_eventoff As Boolean = True
    Dim bk_nomefile As New SDaVetStringhe

#Region "Form Event"

    Public Sub New()
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96)
    End Sub

#End Region

#Region "Routine"


    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        b_eventoff = True
        BackUpRipristina()
        b_eventoff = False
    End Sub

#End Region

End Class
