''' <summary>
''' Barre dei tipi di plinto: ogni campo di armatura (PL7) usa una barra dell'elenco dei diametri
''' (PL8); lunghezze e pesi per la distinta e il computo.
''' </summary>
Public Module Ferri

    ''' <summary>Vero se un campo di armatura del tipo di plinto usa la barra ind_ferro.</summary>
    Public Function FerroInTipoPlinto(ByVal ind_ferro As Integer, ByVal tpl As tipo_plinto, ByVal indPl As Integer) As Boolean
        Return New DispoFerri(ind_ferro, tpl, indPl).NumeroFerri > 0
    End Function

End Module

''' <summary>
''' Disposizione della barra ind_ferro nel tipo di plinto: numero e lunghezza totale delle barre
''' di quel diametro nei campi che lo usano, e loro peso. Le barre corrono per il lato del plinto
''' meno i copriferri laterali, con i pieghi alti quanto il plinto meno i due copriferri.
''' </summary>
Public Class DispoFerri
    Private m_phi As Double
    Private m_n As Integer
    Private m_l As Double

    Public Sub New(ByVal ind_ferro As Integer, ByVal tpl As tipo_plinto, ByVal indPl As Integer)
        m_phi = PL8_fer_phi(ind_ferro)
        For sos As Integer = 0 To 1
            For xoy As Integer = 0 To 1
                Dim ncam, nfer, pf As Integer
                Dim lato, h, lat, cv, cs As Double
                Dim pieghi As Integer
                Select Case tpl
                    Case tipo_plinto.quadrato
                        ncam = PL7_quad_camp_numCam(indPl, sos, xoy)
                        lato = PL1_pl_quad_A(indPl) : h = PL1_pl_quad_H(indPl)
                        lat = If(sos = 0, PL6_quad_inf_r1(indPl), PL6_quad_sup_r1(indPl))
                        cv = PL6_quad_inf_r2(indPl) : cs = PL6_quad_sup_r2(indPl)
                        pieghi = If(sos = 0, PieghiInf(PL6_quad_tipoInf(indPl)), PieghiSup(PL6_quad_tipoSup(indPl)))
                    Case tipo_plinto.rettangolare
                        ncam = PL7_rett_camp_numCam(indPl, sos, xoy)
                        lato = If(xoy = 1, PL1_pl_rett_B(indPl), PL1_pl_rett_A(indPl)) : h = PL1_pl_rett_H(indPl)
                        lat = If(sos = 0, PL6_rett_inf_r1(indPl), PL6_rett_sup_r1(indPl))
                        cv = PL6_rett_inf_r2(indPl) : cs = PL6_rett_sup_r2(indPl)
                        pieghi = If(sos = 0, PieghiInf(PL6_rett_tipoInf(indPl)), PieghiSup(PL6_rett_tipoSup(indPl)))
                    Case Else
                        Exit Sub
                End Select
                For i As Integer = 0 To ncam - 1
                    If tpl = tipo_plinto.quadrato Then
                        nfer = PL7_quad_camp_numFer(indPl, sos, xoy, i) : pf = PL7_quad_camp_puntatF(indPl, sos, xoy, i)
                    Else
                        nfer = PL7_rett_camp_numFer(indPl, sos, xoy, i) : pf = PL7_rett_camp_puntatF(indPl, sos, xoy, i)
                    End If
                    If pf <> ind_ferro Then Continue For
                    m_n += nfer
                    m_l += nfer * (Math.Max(lato - 2 * lat, 0) + pieghi * Math.Max(h - cv - cs, 0))
                Next
            Next
        Next
    End Sub

    Private Shared Function PieghiInf(ByVal t As tipo_ferro_inf) As Integer
        Select Case t
            Case tipo_ferro_inf.un_piego : Return 1
            Case tipo_ferro_inf.due_pieghi : Return 2
        End Select
        Return 0
    End Function

    Private Shared Function PieghiSup(ByVal t As tipo_ferro_sup) As Integer
        Return If(t = tipo_ferro_sup.un_piego, 1, 0)
    End Function

    ''' <summary>Diametro della barra [cm].</summary>
    Public ReadOnly Property Diametro() As Double
        Get
            Return m_phi
        End Get
    End Property

    ''' <summary>Numero delle barre di questo diametro nel tipo di plinto.</summary>
    Public ReadOnly Property NumeroFerri() As Integer
        Get
            Return m_n
        End Get
    End Property

    ''' <summary>Lunghezza totale delle barre [cm].</summary>
    Public ReadOnly Property LunghezzaTotale() As Double
        Get
            Return m_l
        End Get
    End Property

    ''' <summary>Peso delle barre [daN], con 0,00785 daN/cm³ di acciaio.</summary>
    Public ReadOnly Property PesoFerri() As Double
        Get
            Return m_l * Math.PI * m_phi * m_phi / 4 * 0.00785
        End Get
    End Property
End Class
