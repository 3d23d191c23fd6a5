Imports System.IO

''' <summary>
''' Base dei materiali comune ai programmi: calcestruzzo, acciaio per c.a. e muratura.
''' Unità: daN e cm.
''' </summary>
Public Class EstMateriali

    ''' <summary>
    ''' Name of the materials file; Leggi does not use it and takes the path to read as its
    ''' argument.
    ''' </summary>
    Public Const FILE_MATERIALI As String = "PropMateriali.txt"

    ''' <summary>
    ''' Defaults are in daN and cm: Fck 250 daN/cm² is 25 MPa, and PesoSpecifico 0.0025 daN/cm³ is
    ''' 25 kN/m³.
    ''' </summary>
    Public Class Calcestruzzo
        Public Property Descrizione As String = "C25/30"
        Public Property Fck As Double = 250
        Public Property PesoSpecifico As Double = 0.0025
        Public Property GammaC As Double = 1.5
        Public Property AlfaCC As Double = 0.85
    End Class

    ''' <summary>
    ''' Fyk 4500 daN/cm² is 450 MPa and E 2000000 daN/cm² is 200 GPa. EpsUd has no key in Leggi, so
    ''' it always keeps its default of 0.0675.
    ''' </summary>
    Public Class Acciaio
        Public Property Descrizione As String = "B450C"
        Public Property Fyk As Double = 4500
        Public Property Ftk As Double = 5400
        Public Property E As Double = 2000000
        Public Property GammaS As Double = 1.15
        Public Property EpsUd As Double = 0.0675
    End Class

    ''' <summary>
    ''' Fk 40 daN/cm² is 4 MPa, and PesoSpecifico 0.0018 daN/cm³ is 18 kN/m³.
    ''' </summary>
    Public Class DatiMuratura
        Public Property Descrizione As String = "Mattoni pieni"
        Public Property Fk As Double = 40
        Public Property Fvk0 As Double = 2
        Public Property E As Double = 40000
        Public Property PesoSpecifico As Double = 0.0018
    End Class

    ''' <summary>
    ''' Each group starts as an instance holding its defaults, so Leggi changes only the values
    ''' whose keys appear in the file.
    ''' </summary>
    Public Property CaCls As New Calcestruzzo
    Public Property CaAcciaio As New Acciaio
    Public Property Muratura As New DatiMuratura

    ''' <summary>Legge i valori dal file nf; un file mancante lascia i valori predefiniti.</summary>
    Public Sub Leggi(ByVal nf As String)
        ' A missing file leaves every default in place.
        If Not File.Exists(nf) Then Return
        Dim v As String = String.Empty
        Dim ind() As Integer = New Integer() {}
        ' With the invariant culture the decimal separator must be '.', whatever the system
        ' locale. A value that does not parse makes Double.Parse throw, and values already read
        ' from earlier lines stay changed.
        Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' Keys are tried in this order and the first match wins, so each line sets at most one
        ' value. If a key repeats, the last line holding it decides.
        For Each r As String In File.ReadAllLines(nf)
            If MideVan03.FunzioniBanali.RecordFileDati(r, "ClsDescrizione", v, ind) Then
                CaCls.Descrizione = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "ClsFck", v, ind) Then
                CaCls.Fck = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "ClsPeso", v, ind) Then
                CaCls.PesoSpecifico = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "ClsGammaC", v, ind) Then
                CaCls.GammaC = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "ClsAlfaCC", v, ind) Then
                CaCls.AlfaCC = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "AccDescrizione", v, ind) Then
                CaAcciaio.Descrizione = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "AccFyk", v, ind) Then
                CaAcciaio.Fyk = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "AccFtk", v, ind) Then
                CaAcciaio.Ftk = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "AccE", v, ind) Then
                CaAcciaio.E = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "AccGammaS", v, ind) Then
                CaAcciaio.GammaS = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "MurDescrizione", v, ind) Then
                Muratura.Descrizione = v.Trim
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "MurFk", v, ind) Then
                Muratura.Fk = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "MurFvk0", v, ind) Then
                Muratura.Fvk0 = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "MurE", v, ind) Then
                Muratura.E = Double.Parse(v, ci)
            ElseIf MideVan03.FunzioniBanali.RecordFileDati(r, "MurPeso", v, ind) Then
                Muratura.PesoSpecifico = Double.Parse(v, ci)
            End If
        Next
    End Sub

End Class
