' Checks the drained bearing capacity of a shallow foundation for one load condition and draws
' that condition's pressure diagrams and result text. Input comes from m_d (method, soil,
' foundation and code-specific coefficient sets), and per-condition results live in m_r(ite).
' CalcolaQlimDren reads reduced width, length, embedment and actions already held in m_r(ite),
' then writes every Rdq* value, ending with the pass flag RdqOk. The drawing routines only read
' results from m_d and m_r and activate styles by the integer ids kept in the style fields.
Imports System.Drawing
Imports MideVan.Geo

Partial Public NotInheritable Class ModSuperFond
  Inherits ModModello

  ''' <summary>
  ''' Input data: calculation method, seismic method, soil, foundation and the DM88, EC7 and NTC08
  ''' coefficient sets; indexing it with a condition number gives the text used in that condition's
  ''' title.
  ''' </summary>
  Private m_d As ModSuperFondDati
  ''' <summary>
  ''' Results, one entry per load condition addressed as m_r(ite); it also formats the result text
  ''' lines used by DisegnaTesti.
  ''' </summary>
  Private m_r As ModSuperFondRisultati

#Region "Comandi disegno"

  ''' <summary>
  ''' Hatch style id for every pressure polygon.
  ''' </summary>
  Private m_sre_pre As Integer
  ''' <summary>
  ''' Dimension style id for the labels on negative base pressures.
  ''' </summary>
  Private m_squ_pre As Integer
  ''' <summary>
  ''' Text style id for the condition title and the four sub-headings.
  ''' </summary>
  Private m_ste_ri0 As Integer
  Private m_ste_ri1 As Integer
  ''' <summary>
  ''' Text style id for the multi-line blocks of actions and results.
  ''' </summary>
  Private m_ste_ri2 As Integer

#End Region

#Region "Metodi non pubblici relativi al modello geologico"

  ''' <summary>
  ''' Gets the drained limit pressure as the sum of a unit-weight term, a cohesion term and a
  ''' surcharge term, each a capacity factor times shape, depth, load-inclination, base-inclination,
  ''' ground-inclination, punching and seismic factors, then compares the applied pressure with the
  ''' allowable one. m_r(ite) must already hold RqL, RqD, RdN, RdH, RdqBrid and the reduced-base
  ''' ends RdqBrP0/RdqBrP1.
  ''' </summary>
  Private Sub CalcolaQlimDren(ite As Integer)

    Dim incFon As Double
    Dim pro As Double
    Dim tag As Double
    Dim lun As Double
    Dim mom As Double
    Dim nor As Double
    Dim incTer As Double

    Dim bc, bg, bq As Double
    Dim dc, dg, dq As Double
    Dim gc, gg, gq As Double
    Dim hc, hg, hq As Double
    Dim ic, ig, iq As Double
    Dim psic, psig, psiq As Double
    Dim sc, sg, sq As Double

    Dim qApp As Double
    Dim qLim As Double

    Dim vet As G2dVettore

    Dim areSec As Double
    Dim areFal As Double
    Dim areTot As Double
    Dim altSec As Double
    Dim altFal As Double
    Dim altCun As Double

    With Me.m_r(ite)

      incFon = Me.m_d.Fondazione.Inclinazione
      incTer = Me.m_d.Terreno.Inclinazione
      lun = .RqL
      pro = .RqD
      ' Magnitudes only, so the sign convention of the actions does not reach the factor formulas.
      mom = Math.Abs(.RdM)
      nor = Math.Abs(.RdN)
      tag = Math.Abs(.RdH)

      'parametri di resistenza di progetto
      Select Case Me.m_d.Metodo
        Case ModMetodo.En1997p1
          .RdqFi = Me.m_d.DatiEC7.Fid(Me.m_d.Terreno.Fi)
          .RdqCoe = Me.m_d.DatiEC7.Coed(Me.m_d.Terreno.Coe)
        Case ModMetodo.NTC08
          .RdqFi = Me.m_d.DatiNTC08.Fid(Me.m_d.Terreno.Fi)
          .RdqCoe = Me.m_d.DatiNTC08.Coed(Me.m_d.Terreno.Coe)
        Case Else
          .RdqFi = Me.m_d.Terreno.Fi
          .RdqCoe = Me.m_d.Terreno.Coe
      End Select

      'profondita' del cuneo di rottura
      If (.RdqBrid > 0.0) Then
        ' Wedge depth = B'/2 * tan(45° + phi/2), the constant being pi/4 in radians. Example: B' =
        ' 2, phi = 30° gives tan 60° = 1.732, so RdqZ1H = 1.732.
        .RdqZ1H = 0.5 * .RdqBrid * Math.Tan(0.7853981633974483 + 0.5 * .RdqFi * 3.141592653589793 / 180.0)
        ' The wedge apex is the midpoint of the reduced base moved by RdqZ1H along the base
        ' direction turned by Ruota270a.
        vet = New G2dVettore(.RdqBrP0, .RdqBrP1)
        vet.Ruota270a()
        vet.Modulo = .RdqZ1H
        .RdqZ1P = G2d.PuntoMedio(.RdqBrP0, .RdqBrP1, 0.5)
        .RdqZ1P = .RdqZ1P.Traslato(vet)
      End If

      'peso di volume sotto la fondazione
      If (Me.m_d.Terreno.FaldaAttiva) Then
        ' Water at or above base level submerges the whole wedge, so buoyant weight Gt - Gw is
        ' used; water at or below the apex leaves it dry.
        If (Me.m_d.Terreno.FaldaQuota >= Me.m_d.Fondazione.Z0Sot) Then
          .RdqG1 = Me.m_d.Terreno.Gt - Me.m_d.Terreno.FaldaGw
        ElseIf (Me.m_d.Terreno.FaldaQuota <= .RdqZ1P.y) Then
          .RdqG1 = Me.m_d.Terreno.Gd
        Else
          ' Water crosses the wedge: the weight is an area-weighted mean over the triangle. The
          ' submerged part is a similar triangle whose width is B' * altFal / altCun. Example: B'
          ' = 2, altCun = 2, altFal = 1 gives areTot = 2, areFal = 0.5, so G1 = (1.5 Gd + 0.5 (Gt
          ' - Gw)) / 2.
          altCun = Me.m_d.Fondazione.Z0Sot - .RdqZ1P.y
          altSec = Me.m_d.Fondazione.Z0Sot - Me.m_d.Terreno.FaldaQuota
          altFal = Me.m_d.Terreno.FaldaQuota - .RdqZ1P.y
          areTot = 0.5 * .RdqBrid * altCun
          areFal = 0.5 * altFal * (.RdqBrid / altCun) * altFal
          areSec = areTot - areFal
          .RdqG1 = (areSec * Me.m_d.Terreno.Gd + areFal * (Me.m_d.Terreno.Gt - Me.m_d.Terreno.FaldaGw)) / areTot
        End If
      Else
        .RdqG1 = Me.m_d.Terreno.Gd
      End If

      'sovraccarico al piano di posa
      Select Case Me.m_d.Metodo
        Case ModMetodo.NTC08
          ' NTC08 applies its CoefQt factor to the overburden at base level; other methods take it
          ' unfactored.
          .RdqQ1 = Me.m_d.Terreno.TensSigma1v0(Me.m_d.Fondazione.Z0Sot, Me.m_d.DatiNTC08.CoefQt, Me.m_d.DatiNTC08.CoefQt)
        Case Else
          .RdqQ1 = Me.m_d.Terreno.TensSigma1v0(Me.m_d.Fondazione.Z0Sot, 1.0, 1.0)
      End Select
      ' The surcharge is reduced by the cosine of the ground slope.
      .RdqQ1 *= Math.Cos(incTer * 3.141592653589793 / 180.0)

      'indice di rigidezza
      If (Me.m_d.Terreno.ModG > 0.0) Then
        Select Case Me.m_d.Metodo
          Case ModMetodo.NTC08
            .RdqIrS1v0 = Me.m_d.Terreno.TensSigma1v0(Me.m_d.Fondazione.Z0Sot - 0.5 * .RdqZ1H, Me.m_d.DatiNTC08.CoefQt, Me.m_d.DatiNTC08.CoefQt)
          Case Else
            .RdqIrS1v0 = Me.m_d.Terreno.TensSigma1v0(Me.m_d.Fondazione.Z0Sot - 0.5 * .RdqZ1H, 1.0, 1.0)
        End Select
        .RdqIr = Geo.IrVesic(.RdqCoe, .RdqFi, Me.m_d.Terreno.ModG, .RdqIrS1v0)
        .RdqIrCrit = Geo.IrCritVesic(.RdqFi, .RdqBrid, lun)
      Else
        .RdqIrS1v0 = 0.0
        .RdqIr = 0.0
        .RdqIrCrit = 0.0
      End If

      'fattori di capacita' portante
      .RdqNq = Geo.NqPrandtl(.RdqFi)
      .RdqNc = Geo.NcReissner(.RdqFi)
      .RdqNg = Geo.NgVesic(.RdqFi)

      'fattori di forma
      Geo.SMeyerhof(.RdqFi, .RdqBrid, lun, sq, sc, sg)
      .RdqSq = sq
      .RdqSc = sc
      .RdqSg = sg

      'fattori di profondita'
      If (pro > 0.0) Then
        ' Depth factors only for positive embedment; the unit-weight term never carries a depth
        ' factor.
        Geo.DBrinchHansen(.RdqFi, .RdqBrid, pro, .RdqNc, dq, dc, dg)
        .RdqDq = dq
        .RdqDc = dc
      Else
        .RdqDq = 1.0
        .RdqDc = 1.0
      End If

      'fattori di inclinazione del carico
      If (tag > 0.0) Then
        ' Load-inclination factors only when a horizontal force exists; they use the normal force,
        ' horizontal force and reduced dimensions.
        Geo.IbVesic(.RdqFi, .RdqCoe, .RdqBrid, lun, nor, tag, .RdqNc, iq, ic, ig)
        .RdqIq = iq
        .RdqIc = ic
        .RdqIg = ig
      Else
        .RdqIq = 1.0
        .RdqIc = 1.0
        .RdqIg = 1.0
      End If

      'fattori di inclinazione della fondazione
      If (incFon > 0.0) Then
        ' Only a positive base inclination produces factors; zero or negative angles leave them at
        ' 1, as for the ground slope below.
        Geo.BVesic(.RdqFi, incFon, .RdqNc, bq, bc, bg)
        .RdqBq = bq
        .RdqBc = bc
        .RdqBg = bg
      Else
        .RdqBq = 1.0
        .RdqBc = 1.0
        .RdqBg = 1.0
      End If

      'fattori di inclinazione del terreno
      If (incTer > 0.0) Then
        Geo.GVesic(.RdqFi, incTer, .RdqNc, gq, gc, gg)
        .RdqGq = gq
        .RdqGc = gc
        .RdqGg = gg
      Else
        .RdqGq = 1.0
        .RdqGc = 1.0
        .RdqGg = 1.0
      End If

      'fattori di punzonamento
      If (.RdqIr > 0.0) AndAlso (.RdqIrCrit > 0.0) AndAlso (.RdqIr < .RdqIrCrit) Then
        Geo.PsiVesic(.RdqCoe, .RdqFi, Me.m_d.Terreno.ModG, .RdqBrid, lun, .RdqIrS1v0, .RdqNq, psiq, psic, psig)
        .RdqPsiq = psiq
        .RdqPsic = psic
        .RdqPsig = psig
      Else
        .RdqPsiq = 1.0
        .RdqPsic = 1.0
        .RdqPsig = 1.0
      End If

      'fattori sismici
      Select Case Me.m_d.Metodo
        Case ModMetodo.DMLLPP13mar88
          Select Case Me.m_d.MetodoSisma
            Case Geo.MCalFondSupFattoriSisma.PaolucciPecker
              Geo.ZPaolucciPecker(.RdqFi, Me.m_d.DatiDM88.SismaKh, hq, hc, hg)
            Case Geo.MCalFondSupFattoriSisma.MaugeriNovita
              Geo.HfMaugeriNovita(.RdqFi, Me.m_d.DatiDM88.SismaKh, hq, hc, hg)
            Case Else
              hq = 1.0
              hc = 1.0
              hg = 1.0
          End Select
        Case ModMetodo.NTC08
          Select Case Me.m_d.MetodoSisma
            Case Geo.MCalFondSupFattoriSisma.PaolucciPecker
              Geo.ZPaolucciPecker(.RdqFi, Me.m_d.DatiNTC08.SismaKh, hq, hc, hg)
            Case Geo.MCalFondSupFattoriSisma.MaugeriNovita
              Geo.HfMaugeriNovita(.RdqFi, Me.m_d.DatiNTC08.SismaKh, hq, hc, hg)
            Case Else
              hq = 1.0
              hc = 1.0
              hg = 1.0
          End Select
        Case Else
          hq = 1.0
          hc = 1.0
          hg = 1.0
      End Select

      ' With this option only the unit-weight term keeps its seismic reduction.
      If (Me.m_d.SismaSoloNgamma) Then
        hq = 1.0
        hc = 1.0
      End If

      .RdqHq = hq
      .RdqHc = hc
      .RdqHg = hg

      'carico limite
      .RdqQLimg = 0.5 * .RdqG1 * .RdqBrid * .RdqNg * .RdqSg * .RdqIg * .RdqBg * .RdqGg * .RdqPsig * .RdqHg
      .RdqQLimc = .RdqCoe * .RdqNc * .RdqSc * .RdqDc * .RdqIc * .RdqBc * .RdqGc * .RdqPsic * .RdqHc
      .RdqQLimq = .RdqQ1 * .RdqNq * .RdqSq * .RdqDq * .RdqIq * .RdqBq * .RdqGq * .RdqPsiq * .RdqHq
      qLim = .RdqQLimg + .RdqQLimc + .RdqQLimq

      'pressione applicata
      qApp = nor / (lun * .RdqBrid)
      .RdqQapp = qApp

      'pressione ammissibile
      Select Case Me.m_d.Metodo
        Case ModMetodo.DMLLPP13mar88
          .RdqQamm = .RdqQ1 + (qLim - .RdqQ1) / Me.m_d.DatiDM88.FsQAmm
        Case ModMetodo.En1997p1
          .RdqQamm = .RdqQ1 + (qLim - .RdqQ1) / Me.m_d.DatiEC7.GammaRv
        Case ModMetodo.NTC08
          .RdqQamm = .RdqQ1 + (qLim - .RdqQ1) / Me.m_d.DatiNTC08.FsResCPo
        Case Else
          .RdqQamm = qLim
      End Select

      ' An applied pressure equal to the allowable one still passes.
      If (.RdqQapp > .RdqQamm) Then
        .RdqOk = False
      Else
        .RdqOk = True
      End If

    End With

  End Sub

#End Region

#Region "Relativi al disegno"

  ''' <summary>
  ''' Draws, for the drained and undrained results, hatched polygons and labels for negative
  ''' pressures at the base ends, then the vertical soil pressure along the foundation side.
  ''' </summary>
  Private Sub DisegnaPressioni(dis As ICadDisegno, ind As Model.IndicazioniDisegno, ite As Integer)

    Dim all As G2d.Allineamento

    Dim opzTsto As UMis.OpzTesto = UMis.OpzTesto.Predefinito

    Dim pol As G2dPoligono

    Dim vet As New G2dVettore(1.0, 0.0)
    Dim vetLat As New G2dVettore(1.0, 0.0)
    Dim luta As Double
    Dim lutb As Double

    With Me.m_r(ite)

      Select Case Me.m_d.Metodo
        Case ModMetodo.NTC08
          ' Vertical stress at the top and bottom levels of the side, factored by CoefGtGf only
          ' for NTC08; absolute values, since they only set polygon lengths.
          luta = Math.Abs(Me.m_d.Terreno.TensSigma1v0(.RvZl0, Me.m_d.DatiNTC08.CoefGtGf, Me.m_d.DatiNTC08.CoefGtGf))
          lutb = Math.Abs(Me.m_d.Terreno.TensSigma1v0(.RvZl1, Me.m_d.DatiNTC08.CoefGtGf, Me.m_d.DatiNTC08.CoefGtGf))
        Case Else
          luta = Math.Abs(Me.m_d.Terreno.TensSigma1v0(.RvZl0, 1.0, 1.0))
          lutb = Math.Abs(Me.m_d.Terreno.TensSigma1v0(.RvZl1, 1.0, 1.0))
      End Select

      ' Side pressures point outward: positive x on the right face, negative otherwise, with a
      ' full length of 7.5% of the base.
      If (.RvXl = Me.m_d.Fondazione.XMaxFon) Then
        vetLat.Modulo = 0.075 * Me.m_d.Fondazione.Base
      Else
        vetLat.Modulo = -0.075 * Me.m_d.Fondazione.Base
      End If

      'quota pressioni laterali terreno
      dis.Stili.AttivaStileQuota(Me.m_squ_pre)

      all = G2d.Allineamento.SopraCentro

      'pressioni iniziali per effetto carichi
      vet = New G2dVettore(Me.m_d.Fondazione.PuntoInferioreSinistroSot, Me.m_d.Fondazione.PuntoInferioreDestroSot)
      vet.Ruota270a()
      vet.Modulo = 0.125 * Me.m_d.Fondazione.Base

      If (.RdEse) Then
        ' Both ends negative: quadrilateral with ordinates scaled by value over the most negative
        ' value, so the larger magnitude gets full length. Example: S0 = -20, S1 = -10 gives
        ' factors 1 and 0.5.
        If ((.RdqS0 < 0.0) And (.RdqS1 < 0.0)) Then
          'indicativamente minima
          pol = New G2dPoligono(4)
          pol.set_Vertice(0, .RdqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RdqS0p, vet, .RdqS0 / Math.Min(.RdqS0, .RdqS1)))
          pol.set_Vertice(2, New G2dPunto(Me.m_r(ite).RdqS1p, vet, .RdqS1 / Math.Min(.RdqS0, .RdqS1)))
          pol.set_Vertice(3, .RdqS1p)

          Dim s As String

          'RdqS0
          s = ind.UMConvenzioni.TestoMisura(.RdqS0, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(0), pol.get_Vertice(1), pol.get_Vertice(0), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

          'RdqS1
          s = ind.UMConvenzioni.TestoMisura(.RdqS1, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(3), pol.get_Vertice(2), pol.get_Vertice(2), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        ElseIf (.RdqS0 < 0.0) Then
          'indicativamente minima
          pol = New G2dPoligono(3)
          pol.set_Vertice(0, .RdqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RdqS0p, vet))
          pol.set_Vertice(2, Me.m_r(ite).RdqS1p)

          Dim s As String

          'RdqS0
          s = ind.UMConvenzioni.TestoMisura(.RdqS0, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(0), pol.get_Vertice(1), pol.get_Vertice(0), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        ElseIf (.RdqS1 < 0.0) Then
          'indicativamente minima
          pol = New G2dPoligono(3)
          pol.set_Vertice(0, .RdqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RdqS1p, vet))
          pol.set_Vertice(2, Me.m_r(ite).RdqS1p)

          Dim s As String

          'RdqS1
          s = ind.UMConvenzioni.TestoMisura(.RdqS1, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(1), pol.get_Vertice(2), pol.get_Vertice(2), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        Else
          ' No negative end: nothing is drawn for this result set.
          pol = Nothing
        End If

        'stili disegno pressioni iniziali
        dis.Stili.AttivaStileTratto("Predefinito")
        dis.Stili.AttivaStileRetino(Me.m_sre_pre)

        'aggiunta pressioni laterali
        If (pol IsNot Nothing) Then
          ' Translucent red fill (alpha 120) so overlapping polygons stay visible.
          dis.AggiungiPoligono(pol, String.Empty, Color.FromArgb(120, 200, 0, 0))
        End If
      End If

      ' Same construction for the undrained results, reusing the same ordinate vector and styles.
      If (.RndEse) Then
        If ((.RndqS0 < 0.0) And (.RndqS1 < 0.0)) Then
          'indicativamente minima
          pol = New G2dPoligono(4)
          pol.set_Vertice(0, .RndqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RndqS0p, vet, .RndqS0 / Math.Min(.RndqS0, .RndqS1)))
          pol.set_Vertice(2, New G2dPunto(Me.m_r(ite).RndqS1p, vet, .RndqS1 / Math.Min(.RndqS0, .RndqS1)))
          pol.set_Vertice(3, .RndqS1p)

          Dim s As String

          'RndqS0
          s = ind.UMConvenzioni.TestoMisura(.RndqS0, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(0), pol.get_Vertice(1), pol.get_Vertice(0), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

          'RndqS1
          s = ind.UMConvenzioni.TestoMisura(.RndqS1, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(3), pol.get_Vertice(2), pol.get_Vertice(2), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        ElseIf (.RndqS0 < 0.0) Then
          'indicativamente minima
          pol = New G2dPoligono(3)
          pol.set_Vertice(0, .RndqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RndqS0p, vet))
          pol.set_Vertice(2, Me.m_r(ite).RndqS1p)

          Dim s As String

          'RndqS0
          s = ind.UMConvenzioni.TestoMisura(.RndqS0, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(0), pol.get_Vertice(1), pol.get_Vertice(0), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        ElseIf (.RndqS1 < 0.0) Then
          'indicativamente minima
          pol = New G2dPoligono(3)
          pol.set_Vertice(0, .RndqS0p)
          pol.set_Vertice(1, New G2dPunto(Me.m_r(ite).RndqS1p, vet))
          pol.set_Vertice(2, Me.m_r(ite).RndqS1p)

          Dim s As String

          'RndqS1
          s = ind.UMConvenzioni.TestoMisura(.RndqS1, UMisConvenzioni.Tipologia.qAdesione, opzTsto)
          dis.AggiungiQuota(pol.get_Vertice(1), pol.get_Vertice(2), pol.get_Vertice(2), Cad.TipoQuota.Circoscritta, s, all, String.Empty, Color.Black)

        Else
          pol = Nothing
        End If

        'stili disegno pressioni iniziali
        dis.Stili.AttivaStileTratto("Predefinito")
        dis.Stili.AttivaStileRetino(Me.m_sre_pre)

        'aggiunta pressioni laterali
        If (pol IsNot Nothing) Then
          dis.AggiungiPoligono(pol, String.Empty, Color.FromArgb(120, 200, 0, 0))
        End If
      End If

      'pressioni verticali terreno
      If ((.RvZl0 - .RvZl1) > 0.0) Then

        pol = New G2dPoligono(4)
        pol.set_Vertice(0, New G2dPunto(.RvXl, .RvZl0))
        pol.set_Vertice(3, New G2dPunto(.RvXl, .RvZl1))

        pol.set_Vertice(1, New G2dPunto(pol.get_Vertice(0), vetLat, luta / Math.Max(luta, lutb)))
        pol.set_Vertice(2, New G2dPunto(pol.get_Vertice(3), vetLat, lutb / Math.Max(luta, lutb)))

      Else
        pol = Nothing
      End If

      'stili disegno pressioni verticali
      dis.Stili.AttivaStileTratto("Predefinito")
      dis.Stili.AttivaStileRetino(Me.m_sre_pre)

      'aggiunta pressioni verticali
      If (pol IsNot Nothing) Then
        dis.AggiungiPoligono(pol, String.Empty, Color.FromArgb(120, 200, 0, 0))
      End If

    End With

  End Sub

  ''' <summary>
  ''' Stacks eleven text boxes in one column below the foundation: title, drained heading, its two
  ''' sub-headings and blocks, then the undrained heading, sub-headings and blocks. Every
  ''' single-line box and every text line share one row height, so the whole column always spans oC.
  ''' </summary>
  Private Sub DisegnaTesti(dis As ICadDisegno, ind As Model.IndicazioniDisegno, ite As Integer)

    Dim righeTot As Integer

    Dim all As New G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Sopra)

    Dim basTotTO As Double
    Dim altTotTA As Double
    Dim altTotTB As Double
    Dim altTotTC As Double
    Dim altTotTD As Double

    Dim os As String
    Dim oC As Double
    Dim oO As Double
    Dim ild As Double
    Dim T As Double
    Dim altRiga As Double
    Dim righeTA As String()
    Dim righeTB As String()
    Dim righeTC As String()
    Dim righeTD As String()
    Dim s As String
    Dim sd1a As String
    Dim sd1b As String
    Dim sd1 As String
    Dim sd2 As String
    Dim sd2a As String
    Dim sd2b As String

    ' These stroke and hatch styles stay active for all text boxes; only the text style changes
    ' afterwards.
    dis.Stili.AttivaStileTratto("Nascosto")
    dis.Stili.AttivaStileRetino("Nascosto")

    'verifica locale
    os = String.Format("Condizione {0} ({1}):", ite + 1, Me.m_d(ite))
    sd1 = "Condizioni drenate:"
    sd1a = "Azioni sul terreno:"
    sd1b = "Risultati:"
    sd2 = "Condizioni non drenate:"
    sd2a = "Azioni sul terreno:"
    sd2b = "Risultati:"

    righeTA = Me.m_r.TestiRisultatiAzioniDrenato(ind, ite)
    righeTB = Me.m_r.TestiRisultatiAzioniNonDrenato(ind, ite)
    righeTC = Me.m_r.TestiRisultatiDrenato(ind, ite)
    righeTD = Me.m_r.TestiRisultatiNonDrenato(ind, ite)

    ' Seven single-row boxes: title, two headings and four sub-headings.
    righeTot = 7 + righeTA.Length + righeTC.Length + righeTB.Length + righeTD.Length

    ild = 0.25 * Me.m_d.Fondazione.BaseSot

    ' Gap below the foundation top: the largest of embedment depth, ild * tan(ground slope) and 5%
    ' of the base, plus ild. Example: base 4, ild 1, embedment 0.5, flat ground gives 1.5.
    oO = Me.m_d.Fondazione.Z0 - (Me.m_d.Fondazione.ZminSot)
    oO = Math.Max(oO, (ild * Math.Tan(((Me.m_d.Terreno.Inclinazione * 3.141592653589793) / 180.0))))
    oO = Math.Max(oO, (0.05 * Me.m_d.Fondazione.BaseSot))
    oO = oO + ild

    ' Column height is 40% of base plus two margins; with base 4, oC = 2.4, and with 17 rows each
    ' row is about 0.141.
    oC = 0.4 * (Me.m_d.Fondazione.BaseSot + 2 * ild)
    basTotTO = Me.m_d.Fondazione.BaseSot
    altRiga = oC / righeTot

    altTotTA = (altRiga * righeTA.Length)
    altTotTC = (altRiga * righeTC.Length)
    altTotTB = (altRiga * righeTB.Length)
    altTotTD = (altRiga * righeTD.Length)
    T = Me.m_d.Fondazione.XMinSot
    ' Bottom of the column; each box's vertical position adds the heights of all boxes beneath it,
    ' so the undrained results block sits at y and the title ends highest.
    Dim y As Double = (Me.m_d.Fondazione.Z0 - oO - oC)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri0)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altRiga + altTotTA + altRiga + altTotTC + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altRiga, os, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri1)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altTotTA + altRiga + altTotTC + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altRiga, sd1, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri0)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altTotTA + altRiga + altTotTC + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altRiga, sd1a, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri2)
    s = Util.StringaDaRighe(righeTA)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altTotTC + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altTotTA, s, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri0)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altTotTC + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altRiga, sd1b, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri2)
    s = Util.StringaDaRighe(righeTC)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altTotTC, s, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri1)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altTotTB + altRiga + altTotTD), basTotTO, altRiga, sd2, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri0)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altTotTB + altRiga + altTotTD), basTotTO, altRiga, sd2a, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri2)
    s = Util.StringaDaRighe(righeTB)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altRiga + altTotTD), basTotTO, altTotTB, s, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri0)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y + altTotTD), basTotTO, altRiga, sd2b, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

    dis.Stili.AttivaStileTesto(Me.m_ste_ri2)
    s = Util.StringaDaRighe(righeTD)
    dis.AggiungiCasellaTesto(New G2dPunto(T, y), basTotTO, altTotTD, s, 0, all, Cad.MCAdattamento.ScalaOrizVert, G2d.MarginiRett.Zero, String.Empty, Color.Black)

  End Sub

#End Region

End Class
