' Prints one summary chart per page, choosing the drawing routine from the print document's name
' and passing it the page's margin bounds. Callers must set DocumentName before printing. A name
' that matches no case leaves the page blank.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
#Region "varianti"


#End Region

Partial Public Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim f As System.Drawing.Rectangle = e.MarginBounds

        ' Every case gets the same margin rectangle, so each chart is scaled to the printable area
        ' rather than to its on-screen size.
        Select Case PrintDocument1.DocumentName
            Case "IS GeoStrati - Dr"
                DisegnaDr(e.Graphics, f)
            Case "IS GeoStrati - Fi"
                DisegnaFi(e.Graphics, f)
            Case "IS GeoStrati - E"
                DisegnaE2(e.Graphics, f)
            Case "IS GeoStrati - G"
                DisegnaG(e.Graphics, f)
            Case "IS GeoStrati - M"
                DisegnaM(e.Graphics, f)
            Case "IS GeoStrati - Su"
                DisegnaSu(e.Graphics, f)
            Case "IS GeoStrati - ocr"
                Disegnaocr(e.Graphics, f)
            Case "IS GeoStrati - k0"
                Disegnak0(e.Graphics, f)
        End Select
    End Sub
End Class
