Imports MideVan
Imports MideVan.G2d
Imports MideVan.G3d

Partial Public Class Principale
    Inherits Form


    ''' <summary>
    ''' Disegno 3D
    ''' </summary>
    Private Sub Disegno3D(ByVal iele As List(Of XnaElemento), ByVal stp As Integer)


        ' Appends the scene for stage stp to iele; nothing already in iele is removed. x runs
        ' across the walls: the right wall's face is at x = 0, the left wall's line at x =
        ' -PR2_prt_dist, and right-side soil and loads lie toward +x. y runs along the walls and z
        ' points up, with depths negative. Each block draws only when its check box is ticked.
        ' Besides filling iele, the method writes PR1_strDx_incl and PR1_strSx_incl for the chosen
        ' strata stage.
        Dim P0 As New G3dPunto(0, 0, 0)
        ' Each axis shaft runs 30 long from P0 raised by 20, and its cone adds 15 beyond the tip.
        Dim X As New G3dPunto(30, 0, 20)
        ' Y matches X along the y axis. It is raised 20 like X, so its shaft, which starts at P0
        ' raised by 20, stays horizontal.
        Dim Y As New G3dPunto(0, 30, 20)
        ' Z is not raised like X and Y. Its 50 is the raised start of 20 plus the same shaft
        ' length of 30.
        Dim Z As New G3dPunto(0, 0, 50)

        Dim dx, dy, dz As Double

        ' dx is the width of soil and of uniform load boxes beyond each wall. dy is the length
        ' along y that the rows of copies fill.
        dx = Module1_prt.PR1_dx
        dy = Module1_prt.PR1_dy

        ' dz is used only as the width of that soil when there is no left wall.
        dz = 800

        ' This one alignment object is passed to every XnaEleTesto2D added below. A change here
        ' therefore affects every label in the scene.
        Dim Alli As New G2d.Allineamento(G2d.AllinOriz.S, G2d.AllinVert.B)
        ' colFald fills every strata slab: centre, right and left. It is used opaque, or with its
        ' alpha multiplied by 0.6 when cb_str_tr is ticked; the water uses colStr.
        Dim colFald As Color = Color.FromArgb(255, 223, 159, 96) 'marrone chiaro
        ' Water surfaces and faces use this colour at 40% alpha.
        Dim colStr As Color = Col.MoltiplicaAlpha(Color.Cyan, 0.4F) 'celeste
        ' colStrBordo is the text colour of every strata label.
        Dim colStrBordo As Color = Color.Black

        '----------------------------------------------------------------------
        'assi 
        iele.Add(New XnaEleIVBCilindroColori(P0.Traslato(0, 0, 20), X, 2.0, 2.0, _
            Disegno3DConvertiColore(Color.Blue), _
            Disegno3DConvertiColore(Color.Blue), _
            8, 4, False, False))
        ' This is the arrowhead: a cone from the shaft tip X to 15 further along +x, radius 5 at
        ' its base and 0 at its point. The Y and Z heads below repeat this pattern along their own
        ' axes.
        iele.Add(New XnaEleIVBCilindroColori(X, X.Traslato(15, 0, 0), 5.0, 0.0, _
         Disegno3DConvertiColore(Color.Blue), _
         Disegno3DConvertiColore(Color.Blue), _
         8, 4))
        ' The letter is placed 0.5 beyond the cone point along x and raised 10. The Y label uses
        ' the same offsets along y; the Z label is shifted 10 along x and placed 15.5 above its
        ' cone base.
        iele.Add(New XnaEleTesto2D(X.Traslato(15.5, 0, 10), "X", Alli, 0.4, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.WhiteSmoke)))
        iele.Add(New XnaEleIVBCilindroColori(P0.Traslato(0, 0, 20), Y, 2.0, 2.0, _
            Disegno3DConvertiColore(Color.Red), _
            Disegno3DConvertiColore(Color.Red), _
            8, 4, False, False))
        iele.Add(New XnaEleIVBCilindroColori(Y, Y.Traslato(0, 15, 0), 5.0, 0.0, _
         Disegno3DConvertiColore(Color.Red), _
         Disegno3DConvertiColore(Color.Red), _
         8, 4))
        iele.Add(New XnaEleTesto2D(Y.Traslato(0.5, 15, 10), "Y", Alli, 0.4, Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.WhiteSmoke)))
        iele.Add(New XnaEleIVBCilindroColori(P0.Traslato(0, 0, 20), Z, 2.0, 2.0, _
            Disegno3DConvertiColore(Color.Green), _
            Disegno3DConvertiColore(Color.Green), _
            8, 4, False, False))
        iele.Add(New XnaEleIVBCilindroColori(Z, Z.Traslato(0, 0, 15), 5.0, 0.0, _
         Disegno3DConvertiColore(Color.Green), _
         Disegno3DConvertiColore(Color.Green), _
         8, 4))
        iele.Add(New XnaEleTesto2D(Z.Traslato(10, 0, 15.5), "Z", Alli, 0.4, Disegno3DConvertiColore(Color.Green), Disegno3DConvertiColore(Color.WhiteSmoke)))
        ' A yellow sphere of radius 3.5 covers the common start of the three shafts.
        iele.Add(New XnaEleIVBSferaColori(P0.Traslato(0, 0, 20), 3.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 8, 8, False, False))

        ' The strata and water blocks later reassign P01 and P02 as label anchor points. After the
        ' wall blocks they no longer hold the right wall's top and toe.
        Dim P01 As G3dPunto
        Dim P02 As G3dPunto
        ' Depths are negative z. P01 is the right wall's top, PR2_prtDx_Dz below the origin, and
        ' P02 is its toe, PR2_prtDx_lung further down.
        P01 = P0.Traslato(0, 0, -Module1_prt.PR2_prtDx_Dz)
        P02 = P01.Traslato(0, 0, -Module1_prt.PR2_prtDx_lung)
        '----------------------------------------------------------------------
        'parete destra 
        '----------------------------------------------------------------------
        Dim nsez As Integer
        'determinazione numero sezione
        If Module1_prt.PR2_prtDx_sezDiv(0) = 0 Then
            ' Only entry 0 of the right wall's section arrays is read: sezDiv(0) = 0 takes
            ' punSez(0), any other value takes punSezV(0). The whole right wall is drawn with this
            ' one section, and nsez indexes every PR2_sez_ and PR2_fer_ array below.
            nsez = Module1_prt.PR2_prtDx_punSez(0)
        Else
            nsez = Module1_prt.PR2_prtDx_punSezV(0)
        End If


        '----------------------------------------------------------------------
        'parete destra - rettangolare singola
        '----------------------------------------------------------------------
        Dim s1 As Double 'spostamento (per larghezze maggiori di 1m)
        ' H is the right wall's extent in x, measured from the x = 0 face toward -x. The rotaia of
        ' the right tiebacks and the struts are placed against x = -H.
        Dim H As Double 'larghezza parete
        ' Hsx is the left wall's extent in x, measured from its line at -PR2_prt_dist toward +x.
        ' It stays 0 when there is no left wall. The strut length and the left rotaia both read
        ' it.
        Dim Hsx As Double 'larghezza parete sinistra
        ' R is shared by the right and left pile and tube branches; the left branches overwrite
        ' it.
        Dim R As Double 'raggio
        Dim P As G3dPunto

        ' I2 and i2 are the same variable, because Visual Basic names are case-insensitive. The
        ' rebar loops and the later loops written with I2 share it.
        Dim nIt, I, i2, nst, nst2 As Integer

        Dim sstr As Double
        ' sstr is the centre spacing along y of the repeated wall elements: 100 divided by
        ' PR2_sez_int. PR2_sez_int = 2 gives 50, and 0.5 gives 200.
        sstr = 1 / Module1_prt.PR2_sez_int(nsez) * 100

        ' nst counts the whole spacings that fit in dy: dy = 600 and sstr = 50 give 12. A
        ' PR2_sez_int of 0 makes sstr infinite and nst 0, so only the centre element is drawn.
        nst = Math.Floor(dy / sstr)

        ' Assigning half of nst to an Integer rounds half to even. nst = 13 gives 6, and nst = 11
        ' also gives 6. The loops below place copies at y = 0, ±sstr, …, ±nIt·sstr, so nst = 12
        ' with sstr = 50 reaches ±300, which fills dy = 600.
        nIt = nst * 0.5


        ' Three section shapes are drawn. Any other PR2_sez_tipoSez adds no right wall and leaves
        ' H at 0.
        If Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.rettangolare Then
            H = Module1_prt.PR2_sez_rett_H(nsez)
            ' P is mid-height on the wall axis, moved half the thickness toward -x. Placed on its
            ' centre, as the load boxes below are, the box spans x = -H to 0.
            P = G3d.PuntoMedio(P01, P02, 0.5)
            P = P.Traslato(-Module1_prt.PR2_sez_rett_H(nsez) * 0.5, 0, 0)
            For I = 0 To nIt
                ' Opaque mode adds only solid dark grey boxes. Transparent mode adds the bars of
                ' the copy first, then the same boxes with their alpha multiplied by 0.6.
                If cb_par_trasp.Checked = False Then
                    ' The box sizes are PR2_sez_rett_H along x, PR2_sez_rett_B along y and
                    ' PR2_prtDx_lung along z. The box is centred on P, moved by the copy offset.
                    iele.Add(New XnaEleIVBParallelepipedoColori( _
                       P.Traslato(0, sstr * I, 0), _
                       Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtDx_lung, _
                       Disegno3DConvertiColore(Color.DarkGray)) With {.RiempiColoreEsterno = True})
                    iele.Add(New XnaEleIVBParallelepipedoColori( _
                      P.Traslato(0, -sstr * I, 0), _
                      Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtDx_lung, _
                      Disegno3DConvertiColore(Color.DarkGray)) With {.RiempiColoreEsterno = True})
                Else
                    Dim P5AA, P6AA, PBB As G3dPunto
                    Dim Rb As Double
                    ' P5AA and P6AA lie on the x = -H face, at the toe and at the top, and each
                    ' bar runs between them. With PBB.x = H - PR2_fer_y, a bar sits at x =
                    ' -PR2_fer_y, so PR2_fer_y is measured from the x = 0 face; PR2_fer_Z becomes
                    ' the y offset.
                    P5AA = P.Traslato(-H * 0.5, 0, -Module1_prt.PR2_prtDx_lung * 0.5)
                    P6AA = P.Traslato(-H * 0.5, 0, +Module1_prt.PR2_prtDx_lung * 0.5)
                    ' With PR2_fer_Num = 0, no bars are added and only the translucent body is
                    ' drawn.
                    For i2 = 0 To Module1_prt.PR2_fer_Num(nsez) - 1
                        ' The bar radius is half the diameter stored for bar i2 of section nsez.
                        Rb = Module1_prt.PR2_fer_Diam(nsez, i2) * 0.5
                        PBB = New G3dPunto(-Module1_prt.PR2_fer_y(nsez, i2) + H, Module1_prt.PR2_fer_Z(nsez, i2), 0)

                        ' Each bar runs from P5AA to P6AA, moved by PBB.x in x and by PBB.y plus
                        ' the copy offset in y. PBB.z is 0, so every bar spans the wall's full
                        ' height.
                        iele.Add(New XnaEleIVBCilindroColori( _
                            P5AA.Traslato(PBB.x, PBB.y + sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y + sstr * I, 0), _
                            Rb, Rb, _
                            Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                            6, 1))
                        iele.Add(New XnaEleIVBCilindroColori( _
                            P5AA.Traslato(PBB.x, PBB.y - sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y - sstr * I, 0), _
                            Rb, Rb, _
                            Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                            6, 1))
                    Next
                    ' The translucent body is added after the bars of the same copy. It passes an
                    ' extra True argument that the opaque boxes do not.
                    iele.Add(New XnaEleIVBParallelepipedoColori( _
                      P.Traslato(0, sstr * I, 0), _
                      Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtDx_lung, _
                      Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), True) With {.RiempiColoreEsterno = True})
                    iele.Add(New XnaEleIVBParallelepipedoColori( _
                      P.Traslato(0, -sstr * I, 0), _
                      Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtDx_lung, _
                      Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), True) With {.RiempiColoreEsterno = True})
                End If

            Next

        ElseIf Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.palo Then
            ' Piles are cylinders of radius R from the wall top P01 to the toe P02. They are
            ' shifted -R in x, so each pile's face touches x = 0.
            R = Module1_prt.PR2_sez_pal_R(nsez)
            ' H is the pile diameter, used later as the wall thickness.
            H = Module1_prt.PR2_sez_pal_R(nsez) * 2.0
            For I = 0 To nIt
                If cb_par_trasp.Checked = False Then
                    iele.Add(New XnaEleIVBCilindroColori( _
                      P01.Traslato(-R, sstr * I, 0), P02.Traslato(-R, sstr * I, 0), _
                       R, R, _
                        Disegno3DConvertiColore(Color.DarkGray), Disegno3DConvertiColore(Color.DarkGray), _
                        8, 4, True) With {.RiempiColoreEsterno = True})
                    iele.Add(New XnaEleIVBCilindroColori( _
                      P01.Traslato(-R, -sstr * I, 0), P02.Traslato(-R, -sstr * I, 0), _
                       R, R, _
                        Disegno3DConvertiColore(Color.DarkGray), Disegno3DConvertiColore(Color.DarkGray), _
                        8, 4, True) With {.RiempiColoreEsterno = True})
                Else
                    Dim P5AA, P6AA, PBB As G3dPunto
                    Dim Rb As Double
                    ' For piles, P5AA and P6AA are the pile axis at top and toe, at x = -R, so
                    ' PR2_fer_y and PR2_fer_Z are offsets from the pile centre.
                    P6AA = P02.Traslato(-R, 0, 0)
                    P5AA = P01.Traslato(-R, 0, 0)
                    ' With PR2_fer_Num = 0 this loop is skipped, and only the translucent pile is
                    ' added.
                    For i2 = 0 To Module1_prt.PR2_fer_Num(nsez) - 1
                        Rb = Module1_prt.PR2_fer_Diam(nsez, i2) * 0.5

                        PBB = New G3dPunto(Module1_prt.PR2_fer_y(nsez, i2), Module1_prt.PR2_fer_Z(nsez, i2), 0)

                        iele.Add(New XnaEleIVBCilindroColori( _
                                                     P5AA.Traslato(PBB.x, PBB.y + sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y + sstr * I, 0), _
                                            Rb, Rb, _
                                          Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                          6, 1))
                        iele.Add(New XnaEleIVBCilindroColori( _
                                                     P5AA.Traslato(PBB.x, PBB.y - sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y - sstr * I, 0), _
                                            Rb, Rb, _
                                          Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                          6, 1))
                    Next
                    ' Translucent pile bodies use alpha 0.6, the same as the rectangular walls.
                    ' Each is added after its bars.
                    iele.Add(New XnaEleIVBCilindroColori( _
                     P01.Traslato(-R, sstr * I, 0), P02.Traslato(-R, sstr * I, 0), _
                      R, R, _
                       Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                       8, 4, True, True) With {.RiempiColoreEsterno = True})
                    iele.Add(New XnaEleIVBCilindroColori( _
                      P01.Traslato(-R, -sstr * I, 0), P02.Traslato(-R, -sstr * I, 0), _
                       R, R, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                        8, 4, True, True) With {.RiempiColoreEsterno = True})
                End If
            Next

        ElseIf Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.tubo Then
            ' A tube is drawn as two side surfaces and one cap. The side surfaces come from the
            ' inner elliptical ring and the outer circular ring; the cap joins the two 3D rings. R
            ' is the outer radius PR2_sez_tubo_Re.
            R = Module1_prt.PR2_sez_tubo_Re(nsez)
            Dim poliEst, poliE2 As G2dPolilinea
            ' Size 19 holds the 18 ring vertices plus the closing repeat written after each loop.
            poliE2 = New G2dPolilinea(19)
            poliEst = New G2dPolilinea(19)
            Dim poliE3d2, poliE3d As G3dPolilinea
            poliE3d2 = New G3dPolilinea(19)
            poliE3d = New G3dPolilinea(19)

            Dim I1 As Integer
            ' Eighteen vertices at 20° steps cover 360°; index 18 repeats vertex 0 to close the
            ' ring, hence the size 19. This inner ring has half-axes 0.85R along x and 0.8R along
            ' y: R = 30 gives 25.5 and 24.
            For I1 = 0 To 17
                poliEst.set_Vertice(I1, New G2dPunto(R * 0.85 * System.Math.Sin(20 * I1 / 180 * System.Math.PI), R * 0.8 * System.Math.Cos(20 * I1 / 180 * System.Math.PI)))
                poliE3d.set_Vertice(I1, New G3dPunto(poliEst.Vertice(I1).x - R, poliEst.Vertice(I1).y, 0))
            Next
            poliEst.set_Vertice(18, poliEst.Vertice(0))
            poliE3d.set_Vertice(18, poliE3d.Vertice(0))

            For I1 = 0 To 17
                ' The outer ring has radius R. Its 3D copy is moved by -R, so the ring touches x =
                ' 0.
                poliE2.set_Vertice(I1, New G2dPunto(R * System.Math.Sin(20 * I1 / 180 * System.Math.PI), R * System.Math.Cos(20 * I1 / 180 * System.Math.PI)))
                poliE3d2.set_Vertice(I1, New G3dPunto(poliE2.Vertice(I1).x - R, poliE2.Vertice(I1).y, 0))
            Next
            poliE2.set_Vertice(18, poliE2.Vertice(0))
            poliE3d2.set_Vertice(18, poliE3d2.Vertice(0))


            Dim PinC1, PinC2 As G2dVettore
            Dim PinC3, PinC4 As G3dVettore

            For I = 0 To nIt

                ' The 2D rings are moved along y before being lifted into 3D, so each copy's
                ' offset is carried into the vertices built below.
                PinC1 = New G2dVettore(0, sstr * I)
                PinC2 = New G2dVettore(0, -sstr * I)
                PinC3 = New G3dVettore(0, sstr * I, 0)
                PinC4 = New G3dVettore(0, -sstr * I, 0)

                Dim polE1, PoliE07 As G2dPolilinea
                ' Clones are moved, not the templates, so the template rings stay at y = 0. Moving
                ' the templates would make each copy's offset add onto the previous one.
                polE1 = poliEst.Clone
                polE1.Trasla(PinC1)
                PoliE07 = poliE2.Clone
                PoliE07.Trasla(PinC1)

                Dim polE4, poliE06 As G3dPolilinea
                polE4 = poliE3d2.Clone
                polE4.Trasla(PinC3)
                poliE06 = poliE3d.Clone
                poliE06.Trasla(PinC3)


                ' Transparent mode uses alpha 0.9 for the inner surface and the cap, and 0.6 for
                ' the outer surface, with RiempiColoreEsterno set. Opaque mode builds the same
                ' geometry in plain dark grey.
                If cb_par_trasp.Checked Then


                    Dim PEa, PEa2 As G3dPolilinea
                    ' The lifted rings are sized from polE1, so they match its 19 vertices,
                    ' closing repeat included.
                    PEa = New G3dPolilinea(polE1.NumVertici)
                    PEa2 = New G3dPolilinea(polE1.NumVertici)
                    For i2 = 0 To polE1.NumVertici - 1
                        ' The 2D ring is lifted to the toe, z = P02.z, and to the top, P02.z +
                        ' PR2_prtDx_lung, and shifted -R in x to match the 3D rings. Joining the
                        ' two gives the tube's side surface.
                        PEa.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P02.x - R, polE1.Vertice(i2).y + P02.y, P02.z))
                        PEa2.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P02.x - R, polE1.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True) With {.RiempiColoreEsterno = True})


                    Dim PEa3, PEa4 As G3dPolilinea
                    PEa3 = New G3dPolilinea(PoliE07.NumVertici)
                    PEa4 = New G3dPolilinea(PoliE07.NumVertici)
                    For i2 = 0 To PoliE07.NumVertici - 1
                        PEa3.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P02.x - R, PoliE07.Vertice(i2).y + P02.y, P02.z))
                        PEa4.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P02.x - R, PoliE07.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    ' This is the outer side surface, built from the radius-R ring the same way as
                    ' the inner one.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                           Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                           Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), 1, True) With {.RiempiColoreEsterno = True})


                    ' This joins the inner and outer 3D rings, which lie at z = 0, filling the
                    ' annulus between them.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE06, polE4, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1))


                Else

                    ' Opaque mode repeats the transparent geometry; only the colours and flags
                    ' change.
                    Dim PEa, PEa2 As G3dPolilinea
                    PEa = New G3dPolilinea(polE1.NumVertici)
                    PEa2 = New G3dPolilinea(polE1.NumVertici)
                    For i2 = 0 To polE1.NumVertici - 1
                        PEa.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P02.x - R, polE1.Vertice(i2).y + P02.y, P02.z))
                        PEa2.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P02.x - R, polE1.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                            Disegno3DConvertiColore(Color.DarkGray), _
                            Disegno3DConvertiColore(Color.DarkGray), 1))


                    Dim PEa3, PEa4 As G3dPolilinea
                    PEa3 = New G3dPolilinea(PoliE07.NumVertici)
                    PEa4 = New G3dPolilinea(PoliE07.NumVertici)
                    For i2 = 0 To PoliE07.NumVertici - 1
                        PEa3.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P02.x - R, PoliE07.Vertice(i2).y + P02.y, P02.z))
                        PEa4.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P02.x - R, PoliE07.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                           Disegno3DConvertiColore(Color.DarkGray), _
                           Disegno3DConvertiColore(Color.DarkGray), 1, True))

                    ' In opaque mode the cap joins the rings outer first, then inner. The
                    ' transparent cap above joins them inner first.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4, poliE06, _
                            Disegno3DConvertiColore(Color.DarkGray), _
                            Disegno3DConvertiColore(Color.DarkGray), 1))

                End If

                ' The -y copy repeats the same steps with PinC2 and PinC4. At I = 0 it coincides
                ' with the +y copy.
                Dim poliE12, PoliE07a As G2dPolilinea
                poliE12 = poliEst.Clone
                poliE12.Trasla(PinC2)
                PoliE07a = poliE2.Clone
                PoliE07a.Trasla(PinC2)

                Dim polE4b, poliE6b As G3dPolilinea
                polE4b = poliE3d2.Clone
                polE4b.Trasla(PinC4)
                poliE6b = poliE3d.Clone
                poliE6b.Trasla(PinC4)


                If cb_par_trasp.Checked Then

                    Dim PEa, PEa2 As G3dPolilinea
                    PEa = New G3dPolilinea(poliE12.NumVertici)
                    PEa2 = New G3dPolilinea(poliE12.NumVertici)
                    For i2 = 0 To poliE12.NumVertici - 1
                        PEa.set_Vertice(i2, New G3dPunto(poliE12.Vertice(i2).x + P02.x - R, poliE12.Vertice(i2).y + P02.y, P02.z))
                        PEa2.set_Vertice(i2, New G3dPunto(poliE12.Vertice(i2).x + P02.x - R, poliE12.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    ' On the -y side the transparent surfaces pass two True flags, where the +y
                    ' side passes one.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True, True) With {.RiempiColoreEsterno = True})


                    Dim PEa3, PEa4 As G3dPolilinea
                    PEa3 = New G3dPolilinea(PoliE07a.NumVertici)
                    PEa4 = New G3dPolilinea(PoliE07a.NumVertici)
                    For i2 = 0 To PoliE07a.NumVertici - 1
                        PEa3.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P02.x - R, PoliE07a.Vertice(i2).y + P02.y, P02.z))
                        PEa4.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P02.x - R, PoliE07a.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                           Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                           Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), 1, True, True) With {.RiempiColoreEsterno = True})

                    ' The -y transparent cap joins the outer ring to the inner one, the reverse of
                    ' the +y transparent cap.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4b, poliE6b, _
                         Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                         Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True, True) With {.RiempiColoreEsterno = True})

                Else


                    Dim PEa, PEa2 As G3dPolilinea
                    PEa = New G3dPolilinea(poliE12.NumVertici)
                    PEa2 = New G3dPolilinea(poliE12.NumVertici)
                    For i2 = 0 To poliE12.NumVertici - 1
                        PEa.set_Vertice(i2, New G3dPunto(poliE12.Vertice(i2).x + P02.x - R, poliE12.Vertice(i2).y + P02.y, P02.z))
                        PEa2.set_Vertice(i2, New G3dPunto(poliE12.Vertice(i2).x + P02.x - R, poliE12.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                            Disegno3DConvertiColore(Color.DarkGray), _
                            Disegno3DConvertiColore(Color.DarkGray), 1, True))


                    Dim PEa3, PEa4 As G3dPolilinea
                    PEa3 = New G3dPolilinea(PoliE07a.NumVertici)
                    PEa4 = New G3dPolilinea(PoliE07a.NumVertici)
                    For i2 = 0 To PoliE07a.NumVertici - 1
                        PEa3.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P02.x - R, PoliE07a.Vertice(i2).y + P02.y, P02.z))
                        PEa4.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P02.x - R, PoliE07a.Vertice(i2).y + P02.y, P02.z + Module1_prt.PR2_prtDx_lung))
                    Next
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                           Disegno3DConvertiColore(Color.DarkGray), _
                           Disegno3DConvertiColore(Color.DarkGray), 1, True))


                    iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4b, poliE6b, _
                             Disegno3DConvertiColore(Color.DarkGray), _
                             Disegno3DConvertiColore(Color.DarkGray), 1, True))

                End If

            Next
            ' H is set only by the branch that matches the section type; for the tube it is the
            ' outer diameter. If no branch matches, H stays 0. The tieback and strut blocks later
            ' read H as the right wall's thickness, so it must be assigned before those blocks
            ' run.
            H = Module1_prt.PR2_sez_tubo_Re(nsez) * 2.0
        End If
        '----------------------------------------------------------------------
        'parete sinistra 
        '----------------------------------------------------------------------
        If Module1_prt.PR2_prtSx Then
            Dim P1, P2 As G3dPunto

            ' P1 and P2 are the left wall's top and toe, on the line x = -PR2_prt_dist.
            P1 = P0.Traslato(-Module1_prt.PR2_prt_dist, 0, -Module1_prt.PR2_prtSx_Dz)
            P2 = P1.Traslato(0, 0, -Module1_prt.PR2_prtSx_lung)


            ' From here on, nsez, sstr and nIt hold the left wall's values whenever a left wall
            ' exists. The restraint and seismic blocks below reuse sstr and nIt, so in that case
            ' their copies along y follow the left wall's spacing. The left section always comes
            ' from PR2_prtSx_punSez(0), with no sezDiv test.
            nsez = Module1_prt.PR2_prtSx_punSez(0)
            sstr = 1 / Module1_prt.PR2_sez_int(nsez) * 100
            nst = Math.Floor(dy / sstr)
            nIt = nst * 0.5

            If Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.rettangolare Then
                ' Each left section branch sets Hsx: the rectangle depth, the pile diameter, or
                ' the tube's outer diameter.
                Hsx = Module1_prt.PR2_sez_rett_H(nsez)
                Dim Pd As G3dPunto
                ' Pd is the left wall's mid-height on its line x = -PR2_prt_dist, before the
                ' half-thickness shift.
                Pd = G3d.PuntoMedio(P1, P2, 0.5)
                ' The point is moved +Hsx/2, so the left wall spans x = -PR2_prt_dist to
                ' -PR2_prt_dist + Hsx, mirroring the right wall.
                Pd = Pd.Traslato(Module1_prt.PR2_sez_rett_H(nsez) * 0.5, 0, 0)
                For I = 0 To nIt
                    If cb_par_trasp.Checked = False Then


                        ' Left boxes follow the right wall's layout, with the left section and the
                        ' length PR2_prtSx_lung.
                        iele.Add(New XnaEleIVBParallelepipedoColori( _
                         Pd.Traslato(0, sstr * I, 0), _
                          Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtSx_lung, _
                          Disegno3DConvertiColore(Color.DarkGray)) With {.RiempiColoreEsterno = True})
                        iele.Add(New XnaEleIVBParallelepipedoColori( _
                          Pd.Traslato(0, -sstr * I, 0), _
                           Module1_prt.PR2_sez_rett_H(nsez), Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtSx_lung, _
                           Disegno3DConvertiColore(Color.DarkGray)) With {.RiempiColoreEsterno = True})


                    Else
                        Dim P5AA, P6AA, PBB As G3dPunto
                        Dim Rb As Double
                        ' For the left wall, P5AA sits on x = -PR2_prt_dist and bars lie PR2_fer_y
                        ' inside it. PR2_fer_Z is negated, mirroring y relative to the right wall.
                        P5AA = Pd.Traslato(-Hsx * 0.5, 0, -Module1_prt.PR2_prtSx_lung * 0.5)
                        P6AA = Pd.Traslato(-Hsx * 0.5, 0, +Module1_prt.PR2_prtSx_lung * 0.5)
                        For i2 = 0 To Module1_prt.PR2_fer_Num(nsez) - 1
                            Rb = Module1_prt.PR2_fer_Diam(nsez, i2) * 0.5
                            PBB = New G3dPunto(Module1_prt.PR2_fer_y(nsez, i2), -Module1_prt.PR2_fer_Z(nsez, i2), 0)

                            iele.Add(New XnaEleIVBCilindroColori( _
                           P5AA.Traslato(PBB.x, PBB.y + sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y + sstr * I, 0), _
                            Rb, Rb, _
                           Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                           6, 1))
                            iele.Add(New XnaEleIVBCilindroColori( _
                           P5AA.Traslato(PBB.x, PBB.y - sstr * I, 0), _
                            P6AA.Traslato(PBB.x, PBB.y - sstr * I, 0), _
                           Rb, Rb, _
                              Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                              6, 1))
                        Next

                        ' These bodies pass Hsx directly, where the opaque boxes read
                        ' PR2_sez_rett_H(nsez). In this branch the two are equal.
                        iele.Add(New XnaEleIVBParallelepipedoColori( _
                         Pd.Traslato(0, sstr * I, 0), Hsx, Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtSx_lung, _
                         Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), True) With {.RiempiColoreEsterno = True})
                        iele.Add(New XnaEleIVBParallelepipedoColori( _
                          Pd.Traslato(0, -sstr * I, 0), Hsx, Module1_prt.PR2_sez_rett_B(nsez), Module1_prt.PR2_prtSx_lung, _
                          Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), True) With {.RiempiColoreEsterno = True})

                    End If
                Next

            ElseIf Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.palo Then
                ' R now holds the left pile radius; no later block reads R.
                R = Module1_prt.PR2_sez_pal_R(nsez)
                Hsx = Module1_prt.PR2_sez_pal_R(nsez) * 2.0
                For I = 0 To nIt
                    If cb_par_trasp.Checked = False Then
                        ' Left piles are shifted +R from P1 and P2, so each pile's face touches
                        ' the left wall line.
                        iele.Add(New XnaEleIVBCilindroColori( _
                     P1.Traslato(R, sstr * I, 0), P2.Traslato(R, sstr * I, 0), _
                      R, R, _
                       Disegno3DConvertiColore(Color.DarkGray), Disegno3DConvertiColore(Color.DarkGray), _
                       8, 4, True) With {.RiempiColoreEsterno = True})
                        iele.Add(New XnaEleIVBCilindroColori( _
                          P1.Traslato(R, -sstr * I, 0), P2.Traslato(R, -sstr * I, 0), _
                          R, R, _
                           Disegno3DConvertiColore(Color.DarkGray), Disegno3DConvertiColore(Color.DarkGray), _
                           8, 4, True) With {.RiempiColoreEsterno = True})
                    Else
                        Dim P5AA, P6AA, PBB As G3dPunto
                        Dim Rb As Double

                        P6AA = P2.Traslato(R, 0, 0)
                        ' The left pile axis is at x = -PR2_prt_dist + R. Bar offsets are added
                        ' here without mirroring.
                        P5AA = P1.Traslato(R, 0, 0)

                        For i2 = 0 To Module1_prt.PR2_fer_Num(nsez) - 1
                            Rb = Module1_prt.PR2_fer_Diam(nsez, i2) * 0.5
                            PBB = New G3dPunto(Module1_prt.PR2_fer_y(nsez, i2), Module1_prt.PR2_fer_Z(nsez, i2), 0)

                            iele.Add(New XnaEleIVBCilindroColori( _
                           P5AA.Traslato(PBB.x, PBB.y + sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y + sstr * I, 0), _
                            Rb, Rb, _
                           Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                           6, 1))
                            iele.Add(New XnaEleIVBCilindroColori( _
                           P5AA.Traslato(PBB.x, PBB.y - sstr * I, 0), P6AA.Traslato(PBB.x, PBB.y - sstr * I, 0), _
                            Rb, Rb, _
                           Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                           6, 1))
                        Next

                        ' Translucent left piles use alpha 0.6 and are added after their bars.
                        iele.Add(New XnaEleIVBCilindroColori( _
                          P1.Traslato(R, sstr * I, 0), P2.Traslato(R, sstr * I, 0), _
                           R, R, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                            8, 4, True, True) With {.RiempiColoreEsterno = True})
                        iele.Add(New XnaEleIVBCilindroColori( _
                          P1.Traslato(R, -sstr * I, 0), P2.Traslato(R, -sstr * I, 0), _
                           R, R, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                            8, 4, True, True) With {.RiempiColoreEsterno = True})
                    End If
                Next

            ElseIf Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.tubo Then
                ' The left tube uses the same ring shapes as the right tube. Its 3D rings are
                ' centred at x = -PR2_prt_dist + R instead of -R.
                R = Module1_prt.PR2_sez_tubo_Re(nsez)
                Dim poliE, poliE3dA As G2dPolilinea
                poliE3dA = New G2dPolilinea(19)
                poliE = New G2dPolilinea(19)
                Dim poliE3d, poliE3dB As G3dPolilinea
                poliE3d = New G3dPolilinea(19)
                poliE3dB = New G3dPolilinea(19)

                Dim I1 As Integer
                For I1 = 0 To 17
                    poliE.set_Vertice(I1, New G2dPunto(R * 0.85 * System.Math.Sin(20 * I1 / 180 * System.Math.PI), R * 0.8 * System.Math.Cos(20 * I1 / 180 * System.Math.PI)))
                    ' Left tube rings are centred at x = -PR2_prt_dist + R, so the outer ring
                    ' touches the wall line.
                    poliE3d.set_Vertice(I1, New G3dPunto(poliE.Vertice(I1).x - Module1_prt.PR2_prt_dist + R, poliE.Vertice(I1).y, 0))
                Next
                poliE.set_Vertice(18, poliE.Vertice(0))
                poliE3d.set_Vertice(18, poliE3d.Vertice(0))

                For I1 = 0 To 17
                    poliE3dA.set_Vertice(I1, New G2dPunto(R * System.Math.Sin(20 * I1 / 180 * System.Math.PI), R * System.Math.Cos(20 * I1 / 180 * System.Math.PI)))
                    poliE3dB.set_Vertice(I1, New G3dPunto(poliE3dA.Vertice(I1).x - Module1_prt.PR2_prt_dist + R, poliE3dA.Vertice(I1).y, 0))
                Next
                poliE3dA.set_Vertice(18, poliE3dA.Vertice(0))
                poliE3dB.set_Vertice(18, poliE3dB.Vertice(0))

                Dim PinC1, PinC2 As G2dVettore
                Dim PinC3, PinC4 As G3dVettore
                ' Copies are placed as for the right tube, at ±sstr·I, using the left wall's sstr
                ' and nIt.
                For I = 0 To nIt

                    PinC1 = New G2dVettore(0, sstr * I)
                    PinC2 = New G2dVettore(0, -sstr * I)
                    PinC3 = New G3dVettore(0, sstr * I, 0)
                    PinC4 = New G3dVettore(0, -sstr * I, 0)

                    Dim polE1, PoliE07 As G2dPolilinea
                    polE1 = poliE.Clone
                    polE1.Trasla(PinC1)
                    PoliE07 = poliE3dA.Clone
                    PoliE07.Trasla(PinC1)

                    Dim polE4, poliE06 As G3dPolilinea
                    polE4 = poliE3d.Clone
                    polE4.Trasla(PinC3)
                    poliE06 = poliE3dB.Clone
                    poliE06.Trasla(PinC3)


                    If cb_par_trasp.Checked Then

                        Dim PEa, PEa2 As G3dPolilinea
                        PEa = New G3dPolilinea(polE1.NumVertici)
                        PEa2 = New G3dPolilinea(polE1.NumVertici)
                        For i2 = 0 To polE1.NumVertici - 1
                            ' P2.x + R equals -PR2_prt_dist + R, the same centre as the 3D rings.
                            PEa.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P2.x + R, polE1.Vertice(i2).y + P2.y, P2.z))
                            PEa2.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P2.x + R, polE1.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True) With {.RiempiColoreEsterno = True})

                        Dim PEa3, PEa4 As G3dPolilinea
                        PEa3 = New G3dPolilinea(PoliE07.NumVertici)
                        PEa4 = New G3dPolilinea(PoliE07.NumVertici)
                        For i2 = 0 To PoliE07.NumVertici - 1
                            PEa3.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P2.x + R, PoliE07.Vertice(i2).y + P2.y, P2.z))
                            PEa4.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P2.x + R, PoliE07.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), 1, True) With {.RiempiColoreEsterno = True})


                        ' Unlike on the right side, both left caps pass the extra True flag, in
                        ' transparent and in opaque mode.
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE06, polE4, _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                                Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True) With {.RiempiColoreEsterno = True})

                    Else

                        Dim PEa, PEa2 As G3dPolilinea
                        PEa = New G3dPolilinea(polE1.NumVertici)
                        PEa2 = New G3dPolilinea(polE1.NumVertici)
                        For i2 = 0 To polE1.NumVertici - 1
                            PEa.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P2.x + R, polE1.Vertice(i2).y + P2.y, P2.z))
                            PEa2.set_Vertice(i2, New G3dPunto(polE1.Vertice(i2).x + P2.x + R, polE1.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                                Disegno3DConvertiColore(Color.DarkGray), _
                                Disegno3DConvertiColore(Color.DarkGray), 1, True))

                        Dim PEa3, PEa4 As G3dPolilinea
                        PEa3 = New G3dPolilinea(PoliE07.NumVertici)
                        PEa4 = New G3dPolilinea(PoliE07.NumVertici)
                        For i2 = 0 To PoliE07.NumVertici - 1
                            PEa3.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P2.x + R, PoliE07.Vertice(i2).y + P2.y, P2.z))
                            PEa4.set_Vertice(i2, New G3dPunto(PoliE07.Vertice(i2).x + P2.x + R, PoliE07.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                                Disegno3DConvertiColore(Color.DarkGray), _
                                Disegno3DConvertiColore(Color.DarkGray), 1, True))

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4, poliE06, _
                                   Disegno3DConvertiColore(Color.DarkGray), _
                                   Disegno3DConvertiColore(Color.DarkGray), 1, True))
                    End If

                    ' These are the -y copies of the left tube, built from the same templates with
                    ' PinC2 and PinC4.
                    Dim polE12, PoliE07a As G2dPolilinea
                    polE12 = poliE.Clone
                    polE12.Trasla(PinC2)
                    PoliE07a = poliE3dA.Clone
                    PoliE07a.Trasla(PinC2)

                    Dim polE4b, poliE6b As G3dPolilinea
                    polE4b = poliE3d.Clone
                    polE4b.Trasla(PinC4)
                    poliE6b = poliE3dB.Clone
                    poliE6b.Trasla(PinC4)


                    If cb_par_trasp.Checked Then

                        Dim PEa, PEa2 As G3dPolilinea
                        PEa = New G3dPolilinea(polE12.NumVertici)
                        PEa2 = New G3dPolilinea(polE12.NumVertici)
                        For i2 = 0 To polE12.NumVertici - 1
                            PEa.set_Vertice(i2, New G3dPunto(polE12.Vertice(i2).x + P2.x + R, polE12.Vertice(i2).y + P2.y, P2.z))
                            PEa2.set_Vertice(i2, New G3dPunto(polE12.Vertice(i2).x + P2.x + R, polE12.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next


                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                               Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                               Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True, True) With {.RiempiColoreEsterno = True})

                        Dim PEa3, PEa4 As G3dPolilinea
                        PEa3 = New G3dPolilinea(PoliE07a.NumVertici)
                        PEa4 = New G3dPolilinea(PoliE07a.NumVertici)
                        For i2 = 0 To PoliE07a.NumVertici - 1
                            PEa3.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P2.x + R, PoliE07a.Vertice(i2).y + P2.y, P2.z))
                            PEa4.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P2.x + R, PoliE07a.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                               Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), _
                               Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.6)), 1, True) With {.RiempiColoreEsterno = True})

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4b, poliE6b, _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), _
                            Disegno3DConvertiColore(Col.MoltiplicaAlpha(Color.DarkGray, 0.9)), 1, True) With {.RiempiColoreEsterno = True})

                    Else


                        Dim PEa, PEa2 As G3dPolilinea
                        PEa = New G3dPolilinea(polE12.NumVertici)
                        PEa2 = New G3dPolilinea(polE12.NumVertici)
                        For i2 = 0 To polE12.NumVertici - 1
                            PEa.set_Vertice(i2, New G3dPunto(polE12.Vertice(i2).x + P2.x + R, polE12.Vertice(i2).y + P2.y, P2.z))
                            PEa2.set_Vertice(i2, New G3dPunto(polE12.Vertice(i2).x + P2.x + R, polE12.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa, PEa2, _
                               Disegno3DConvertiColore(Color.DarkGray), _
                               Disegno3DConvertiColore(Color.DarkGray), 1, True))


                        Dim PEa3, PEa4 As G3dPolilinea
                        PEa3 = New G3dPolilinea(PoliE07a.NumVertici)
                        PEa4 = New G3dPolilinea(PoliE07a.NumVertici)
                        For i2 = 0 To PoliE07a.NumVertici - 1
                            PEa3.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P2.x + R, PoliE07a.Vertice(i2).y + P2.y, P2.z))
                            PEa4.set_Vertice(i2, New G3dPunto(PoliE07a.Vertice(i2).x + P2.x + R, PoliE07a.Vertice(i2).y + P2.y, P2.z + Module1_prt.PR2_prtSx_lung))
                        Next
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PEa3, PEa4, _
                               Disegno3DConvertiColore(Color.DarkGray), _
                               Disegno3DConvertiColore(Color.DarkGray), 1, True))

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(polE4b, poliE6b, _
                            Disegno3DConvertiColore(Color.DarkGray), _
                            Disegno3DConvertiColore(Color.DarkGray), 1, True))

                    End If
                Next
                ' Hsx is set after the copy loop to the outer diameter. The left rotaia and the
                ' struts read it.
                Hsx = Module1_prt.PR2_sez_tubo_Re(nsez) * 2.0
            End If
        End If

        '----------------------------------------------------------------------
        'vincoli in testa - singoli
        '----------------------------------------------------------------------
        If cb_vinP.Checked Then

            ' Head restraints are drawn only when cb_vinP is ticked. Each active restraint gets
            ' one glyph per copy along y.
            For I = 0 To Module1_prt.PR3_vp_num - 1
                ' A restraint is active from stage stpIns up to, but not including, stpEli: stpIns
                ' = 2 and stpEli = 5 draw it in stages 2, 3 and 4. Every stage filter in this
                ' method follows the same rule.
                If Module1_prt.PR3_vp_stpIns(I) <= stp And Module1_prt.PR3_vp_stpEli(I) > stp Then
                    ' I2 uses nIt and sstr from the wall blocks. When a left wall exists these are
                    ' the left wall's values, even for restraints on the right.
                    For I2 = 0 To nIt
                        ' PR3_vp_DxSx = 0 draws at the right wall, x = 0; a value of 1 draws at
                        ' the left wall, x = -PR2_prt_dist. Any other value, or a type outside the
                        ' three handled ones, adds nothing.
                        If Module1_prt.PR3_vp_DxSx(I) = 0 Then
                            '--- vincolo a destra            
                            If Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.orizzontale Then
                                ' PR3_vp_Z0 is an absolute z, not relative to the wall top.
                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(0, sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                ' A red sphere of radius 5 caps the wide end at x = 15. The cone
                                ' itself runs from radius 0 at the face to radius 10 there.
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(0, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))

                                ' The label is added inside the I2 loop, so it appears nIt + 1
                                ' times at the same point: y = 0, 150 to the right of the face.
                                iele.Add(New XnaEleTesto2D( _
                                P0.Traslato(150, 0, Module1_prt.PR3_vp_Z0(I)), "blocco ORIZZONTALE", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))


                            ElseIf Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.verticale Then
                                ' A vertical restraint is a cone pointing down from PR3_vp_Z0 to
                                ' 15 below it, placed 10 in front of the face. A red sphere caps
                                ' its lower end.
                                iele.Add(New XnaEleIVBCilindroColori( _
                                                            P0.Traslato(10, sstr * I2, Module1_prt.PR3_vp_Z0(I)), _
                                                          P0.Traslato(10, sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), _
                                                          0, 10, _
                                                          Disegno3DConvertiColore(Color.LightGreen), _
                                                          Disegno3DConvertiColore(Color.LightGreen), _
                                                          6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(10, sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(10, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(10, -sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(10, -sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))

                                iele.Add(New XnaEleTesto2D( _
                                P0.Traslato(132.5, 0, Module1_prt.PR3_vp_Z0(I)), "blocco VERTICALI", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))


                            ElseIf Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.rotazionale Then
                                ' A rotational restraint is a red rod of radius 2 running 30 in +x
                                ' from the face. A green sphere of radius 8 sits at its midpoint.
                                iele.Add(New XnaEleIVBCilindroColori( _
                                P0.Traslato(0, sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(30, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 2, 2, _
                                    Disegno3DConvertiColore(Color.Red), _
                                    Disegno3DConvertiColore(Color.Red), _
                                    6, 1))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                P0.Traslato(0, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(30, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 2, 2, _
                                    Disegno3DConvertiColore(Color.Red), _
                                    Disegno3DConvertiColore(Color.Red), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 8, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 8, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), 6, 6))

                                iele.Add(New XnaEleTesto2D( _
                                P0.Traslato(155, 0, Module1_prt.PR3_vp_Z0(I)), "blocco ROTAZIONALE", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))
                            End If

                        ElseIf Module1_prt.PR3_vp_DxSx(I) = 1 Then
                            '--- vincolo a sinistra  
                            Dim Sx As Double
                            ' Left glyphs mirror the right ones: the same x offsets are subtracted
                            ' from Sx instead of added.
                            Sx = -Module1_prt.PR2_prt_dist

                            If Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.orizzontale Then

                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(Sx, sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(Sx, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))
                                ' Left labels are placed toward -x: 150, 140 and 155 beyond the
                                ' wall line for horizontal, vertical and rotational restraints.
                                ' The right labels sit at 150, 132.5 and 155.
                                iele.Add(New XnaEleTesto2D( _
                            P0.Traslato(Sx - 150, 0, Module1_prt.PR3_vp_Z0(I)), "blocco ORIZZONTALE", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                            ElseIf Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.verticale Then

                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(Sx - 10, sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 10, sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 10, sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                    P0.Traslato(Sx - 10, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 10, -sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), _
                                    0, 10, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 10, -sstr * I2, Module1_prt.PR3_vp_Z0(I) - 15), 5, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), 6, 6))
                                iele.Add(New XnaEleTesto2D( _
                                P0.Traslato(Sx - 140, 0, Module1_prt.PR3_vp_Z0(I)), "blocco VERTICALI", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                            ElseIf Module1_prt.PR3_vp_tipo(I) = Module1_prt.tipo_vincP.rotazionale Then
                                iele.Add(New XnaEleIVBCilindroColori( _
                                P0.Traslato(Sx - 0, sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 30, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 2, 2, _
                                    Disegno3DConvertiColore(Color.Red), _
                                    Disegno3DConvertiColore(Color.Red), _
                                    6, 1))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                P0.Traslato(Sx - 0, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), P0.Traslato(Sx - 30, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 2, 2, _
                                    Disegno3DConvertiColore(Color.Red), _
                                    Disegno3DConvertiColore(Color.Red), _
                                    6, 1))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 15, sstr * I2, Module1_prt.PR3_vp_Z0(I)), 8, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori( _
                                    P0.Traslato(Sx - 15, -sstr * I2, Module1_prt.PR3_vp_Z0(I)), 8, _
                                    Disegno3DConvertiColore(Color.LightGreen), Disegno3DConvertiColore(Color.LightGreen), 6, 6))
                                iele.Add(New XnaEleTesto2D( _
                                P0.Traslato(Sx - 155, 0, Module1_prt.PR3_vp_Z0(I)), "blocco ROTAZIONALE", Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                            End If
                        End If
                    Next
                End If
            Next

        End If

        '----------------------------------------------------------------------
        'sisma - singolo
        '----------------------------------------------------------------------
        If cb_ssm.Checked Then
            ' With PR5_ssm_tipo set to nessuno nothing seismic is drawn, whatever the stage.
            If Module1_prt.PR5_ssm_tipo <> Module1_prt.tipo_sisma.nessuno Then
                ' One stpIns/stpEli pair governs the seismic drawing for both walls.
                If Module1_prt.PR5_ssm_stpIns <= stp And Module1_prt.PR5_ssm_stpEli > stp Then
                    Dim Hz As Double
                    Dim Scr As String
                    Dim H1tz, H2tz As Double
                    Dim S05, S2 As Double
                    ' These defaults remain if PR5_ssm_tipo matches no Case: an empty label, the
                    ' base at the origin, and one arrow from each distributed loop.
                    S05 = 0 : S2 = 0 : Scr = "" : H1tz = 0 : H2tz = 0
                    ' S2 is the loaded length. It is the whole right wall when PR5_ssm_TotSez = 0;
                    ' otherwise it is PR5_ssm_lung, capped at the wall length.
                    If Module1_prt.PR5_ssm_TotSez = 0 Then
                        S2 = Module1_prt.PR2_prtDx_lung
                    Else
                        S2 = Math.Min(Module1_prt.PR5_ssm_lung, Module1_prt.PR2_prtDx_lung)
                    End If
                    '--- calcolo sisma come se PR5_ssm_totsez = 1
                    Dim PV1 As G3dPunto
                    Dim Sx As Double
                    Dim Ssi1 As G3dPunto
                    ' S05 is the depth of the arrow base below the origin. H1tz and H2tz count the
                    ' 50-unit steps drawn above and below that base in distributed mode. For
                    ' Utente, OPCM and NTC08, S2 = 1000 gives S05 = 500 and H1tz = H2tz =
                    ' Round(20) * 0.5 = 10, so arrows cover z = 0 to -1000. Math.Round rounds half
                    ' to even: S2 = 1025 gives Round(20.5) = 20.
                    Select Case Module1_prt.PR5_ssm_tipo
                        Case Module1_prt.tipo_sisma.utente
                            Scr = "SISMA (Utente)"
                            S05 = S2 * 0.5
                            H1tz = Math.Round(S2 / 50) * 0.5
                            H2tz = Math.Round(S2 / 50) * 0.5
                        Case Module1_prt.tipo_sisma.DM
                            Scr = "SISMA (DM 96)"
                            ' Here the base sits a third of S2 down and the steps split unequally.
                            ' S2 = 900 gives S05 = 300, H1tz = 6 and H2tz = 12, so arrows run from
                            ' z = 0 to -900.
                            S05 = S2 - S2 * 2 / 3 'classi 2A e 2B
                            H1tz = S05 / 50
                            H2tz = (S2 - S05) / 50
                        Case Module1_prt.tipo_sisma.OPCM
                            Scr = "SISMA (OPCM 3274)"
                            S05 = S2 * 0.5 'categoria A
                            H1tz = Math.Round(S2 / 50) * 0.5
                            H2tz = Math.Round(S2 / 50) * 0.5
                        Case Module1_prt.tipo_sisma.NTC08
                            Scr = "SISMA (NTC08)"
                            S05 = S2 * 0.5
                            H1tz = Math.Round(S2 / 50) * 0.5
                            H2tz = Math.Round(S2 / 50) * 0.5
                    End Select

                    ' PV1 is measured from the origin, not from the wall top P01.
                    PV1 = P0.Traslato(0, 0, -S05)
                    ' Sx and Hz are scratch offsets. They are reassigned for each arrow point
                    ' below, and each point keeps the values it was built with.
                    Sx = 15.57
                    Hz = 6.23 'sisma

                    ' Head and shaft share one slope, so the red cone from PV1 to Ssi1 and the
                    ' shaft to Ssi2 stay collinear: 6.23 / 15.57 ≈ 0.4 and 20 / 50 = 0.4. The
                    ' smaller distributed points keep the same slope: 4.25 / 10.6 ≈ 0.4 and 9 /
                    ' 22.5 = 0.4.
                    Ssi1 = PV1.Traslato(Sx, 0, Hz)
                    Sx = 50 : Hz = 20
                    Dim Ssi2 As G3dPunto
                    Ssi2 = PV1.Traslato(Sx, 0, Hz)
                    Dim Ssi1s, Ssi2s As G3dPunto
                    Sx = 10.6 : Hz = 4.25
                    Ssi1s = PV1.Traslato(Sx, 0, Hz)
                    Sx = 22.5 : Hz = 9
                    Ssi2s = PV1.Traslato(Sx, 0, Hz)

                    ' The label is added once, outside the copy loops, 75 past the large shaft end
                    ' and 10 above it.
                    iele.Add(New XnaEleTesto2D(Ssi2.Traslato(75, 0, 10), Scr, Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                    ' Concentrated mode draws one arrow per copy, at PV1. Distributed mode draws a
                    ' column of smaller arrows above and below PV1.
                    If Module1_prt.PR5_ssm_ConcDis = 0 Then 'concentrata
                        '--- asta sisma
                        For I2 = 0 To nIt
                            ' The red head is a cone with radius 0 at PV1, widening to 6.23 at
                            ' Ssi1. The green-yellow shaft of radius 2 continues from Ssi1 to
                            ' Ssi2, so the tip touches the wall and the tail lies toward +x.
                            iele.Add(New XnaEleIVBCilindroColori( _
                             PV1.Traslato(0, sstr * I2, 0), Ssi1.Traslato(0, sstr * I2, 0), _
                             0, 6.23, _
                             Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                             6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori( _
                             Ssi1.Traslato(0, sstr * I2, 0), Ssi2.Traslato(0, sstr * I2, 0), 2, 2, _
                             Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                             6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori( _
                                                         PV1.Traslato(0, -sstr * I2, 0), Ssi1.Traslato(0, -sstr * I2, 0), _
                                                         0, 6.23, _
                                                         Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                                         6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori( _
                                                         Ssi1.Traslato(0, -sstr * I2, 0), Ssi2.Traslato(0, -sstr * I2, 0), 2, 2, _
                                                         Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                         6, 1, True))
                        Next
                    Else 'distribuita
                        ' Distributed arrows use the shorter Ssi1s and Ssi2s ends, but keep the
                        ' head's wide radius of 6.23.
                        For I2 = 0 To nIt
                            ' Upper bounds are floored, so H1tz = 6.5 draws arrows at steps 0..6.
                            ' I = 0 occurs in both loops, so each loop places an arrow at PV1.
                            For I = 0 To Math.Floor(H1tz)
                                ' Upward arrows sit at PV1 + 50·I, on both sides of y = 0.
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 PV1.Traslato(0, sstr * I2, 50 * I), Ssi1s.Traslato(0, sstr * I2, 50 * I), _
                                 0, 6.23, _
                                 Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 Ssi1s.Traslato(0, sstr * I2, 50 * I), Ssi2s.Traslato(0, sstr * I2, 50 * I), 2, 2, _
                                 Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                 6, 1, True))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                PV1.Traslato(0, -sstr * I2, 50 * I), Ssi1s.Traslato(0, -sstr * I2, 50 * I), _
                                0, 6.23, _
                                Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                                    Ssi1s.Traslato(0, -sstr * I2, 50 * I), Ssi2s.Traslato(0, -sstr * I2, 50 * I), 2, 2, _
                                                    Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                    6, 1, True))
                            Next
                            ' Downward arrows sit at PV1 − 50·I. With the upward loop, the column
                            ' spans PV1 + 50·Floor(H1tz) down to PV1 − 50·Floor(H2tz).
                            For I = 0 To Math.Floor(H2tz)
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 PV1.Traslato(0, sstr * I2, -50 * I), Ssi1s.Traslato(0, sstr * I2, -50 * I), _
                                 0, 6.23, _
                                 Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 Ssi1s.Traslato(0, sstr * I2, -50 * I), Ssi2s.Traslato(0, sstr * I2, -50 * I), 2, 2, _
                                 Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                 6, 1, True))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                PV1.Traslato(0, -sstr * I2, -50 * I), Ssi1s.Traslato(0, -sstr * I2, -50 * I), _
                                0, 6.23, _
                                Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                                    Ssi1s.Traslato(0, -sstr * I2, -50 * I), Ssi2s.Traslato(0, -sstr * I2, -50 * I), 2, 2, _
                                                    Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                    6, 1, True))
                            Next


                        Next
                    End If
                    '----------------------------------------------------------------------
                    'parete sinistra 
                    '----------------------------------------------------------------------
                    If Module1_prt.PR2_prtSx Then

                        ' The left side repeats the computation with the left wall's length, and
                        ' every x offset below is negated.
                        S05 = 0 : S2 = 0 : Scr = "" : H1tz = 0 : H2tz = 0
                        If Module1_prt.PR5_ssm_TotSez = 0 Then
                            S2 = Module1_prt.PR2_prtSx_lung
                        Else
                            S2 = Math.Min(Module1_prt.PR5_ssm_lung, Module1_prt.PR2_prtSx_lung)
                        End If

                        '--- calcolo sisma come se PR5_ssm_totsez = 1

                        Dim Sx2 As Double
                        Dim Ssi1a As G3dPunto

                        Select Case Module1_prt.PR5_ssm_tipo
                            Case Module1_prt.tipo_sisma.utente
                                Scr = "SISMA (Utente)"
                                S05 = S2 * 0.5
                                H1tz = Math.Round(S2 / 50) * 0.5
                                H2tz = Math.Round(S2 / 50) * 0.5
                            Case Module1_prt.tipo_sisma.DM
                                Scr = "SISMA (DM 96)"
                                S05 = S2 - S2 * 2 / 3 'classi 2A e 2B
                                H1tz = S05 / 50
                                H2tz = (S2 - S05) / 50
                            Case Module1_prt.tipo_sisma.OPCM
                                Scr = "SISMA (OPCM 3274)"
                                S05 = S2 * 0.5 'categoria A
                                H1tz = Math.Round(S2 / 50) * 0.5
                                H2tz = Math.Round(S2 / 50) * 0.5
                            Case Module1_prt.tipo_sisma.NTC08
                                Scr = "SISMA (NTC08)"
                                S05 = S2 * 0.5
                                H1tz = Math.Round(S2 / 50) * 0.5
                                H2tz = Math.Round(S2 / 50) * 0.5
                        End Select

                        Dim PV1a As G3dPunto
                        ' The left base is measured from the origin on the left wall line, as PV1
                        ' is on the right.
                        PV1a = P0.Traslato(-Module1_prt.PR2_prt_dist, 0, -S05)
                        ' The negative Sx2 values put the arrow points toward -x. Left arrows
                        ' therefore touch the left wall with their tails on its outer side.
                        Sx2 = -15.57
                        Hz = 6.23 'sisma

                        Ssi1a = PV1a.Traslato(Sx2, 0, Hz)

                        Dim Ssi2a As G3dPunto
                        Sx2 = -50 : Hz = 20
                        Ssi2a = PV1a.Traslato(Sx2, 0, Hz)

                        Dim Ssi1sa, Ssi2sa As G3dPunto
                        Sx2 = -10.6 : Hz = 4.25
                        Ssi1sa = PV1a.Traslato(Sx2, 0, Hz)
                        Sx2 = -22.5 : Hz = 9
                        Ssi2sa = PV1a.Traslato(Sx2, 0, Hz)
                        ' The left label sits 75 beyond the large shaft end, toward -x.
                        iele.Add(New XnaEleTesto2D(Ssi2a.Traslato(-75, 0, 10), Scr, Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                        If Module1_prt.PR5_ssm_ConcDis = 0 Then 'concentrata
                            '--- asta sisma
                            For I2 = 0 To nIt
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 PV1a.Traslato(0, sstr * I2, 0), Ssi1a.Traslato(0, sstr * I2, 0), _
                                 0, 6.23, _
                                 Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                 Ssi1a.Traslato(0, sstr * I2, 0), Ssi2a.Traslato(0, sstr * I2, 0), 2, 2, _
                                 Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                 6, 1, True))

                                iele.Add(New XnaEleIVBCilindroColori( _
                                 PV1a.Traslato(0, -sstr * I2, 0), Ssi1a.Traslato(0, -sstr * I2, 0), _
                                 0, 6.23, _
                                 Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori( _
                                                                     Ssi1a.Traslato(0, -sstr * I2, 0), Ssi2a.Traslato(0, -sstr * I2, 0), 2, 2, _
                                                                     Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                                     6, 1, True))

                            Next
                        Else 'distribuita
                            For I2 = 0 To nIt
                                For I = 0 To Math.Floor(H1tz)
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                     PV1a.Traslato(0, sstr * I2, 50 * I), Ssi1sa.Traslato(0, sstr * I2, 50 * I), _
                                     0, 6.23, _
                                     Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                     6, 1, True))
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                     Ssi1sa.Traslato(0, sstr * I2, 50 * I), Ssi2sa.Traslato(0, sstr * I2, 50 * I), 2, 2, _
                                     Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                     6, 1, True))

                                    iele.Add(New XnaEleIVBCilindroColori( _
                                    PV1a.Traslato(0, -sstr * I2, 50 * I), Ssi1sa.Traslato(0, -sstr * I2, 50 * I), _
                                    0, 6.23, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                    6, 1, True))
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                                        Ssi1sa.Traslato(0, -sstr * I2, 50 * I), Ssi2sa.Traslato(0, -sstr * I2, 50 * I), 2, 2, _
                                                        Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                        6, 1, True))
                                Next
                                For I = 0 To Math.Floor(H2tz)
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                     PV1a.Traslato(0, sstr * I2, -50 * I), Ssi1sa.Traslato(0, sstr * I2, -50 * I), _
                                     0, 6.23, _
                                     Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                     6, 1, True))
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                     Ssi1sa.Traslato(0, sstr * I2, -50 * I), Ssi2sa.Traslato(0, sstr * I2, -50 * I), 2, 2, _
                                     Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                     6, 1, True))

                                    iele.Add(New XnaEleIVBCilindroColori( _
                                    PV1a.Traslato(0, -sstr * I2, -50 * I), Ssi1sa.Traslato(0, -sstr * I2, -50 * I), _
                                    0, 6.23, _
                                    Disegno3DConvertiColore(Color.Red), Disegno3DConvertiColore(Color.Red), _
                                    6, 1, True))
                                    iele.Add(New XnaEleIVBCilindroColori( _
                                                        Ssi1sa.Traslato(0, -sstr * I2, -50 * I), Ssi2sa.Traslato(0, -sstr * I2, -50 * I), 2, 2, _
                                                        Disegno3DConvertiColore(Color.GreenYellow), Disegno3DConvertiColore(Color.GreenYellow), _
                                                        6, 1, True))
                                Next
                            Next


                        End If


                    End If
                End If
            End If
        End If

        '----------------------------------------------------------------------
        'tiranti destri e sinistri
        '----------------------------------------------------------------------
        If cb_tir.Checked Then
            ' Dia and l are shared by both tieback loops. PHa is the head, PHar the start of the
            ' bonded part, PHme the far end, and PHme2 the end of the 100-long stub.
            Dim Dia, l As Double
            Dim PHa, PHar As G3dPunto
            Dim PHme, PHme2 As G3dPunto
            Dim PR1, PR2, LV As G2dVettore
            For I = 0 To Module1_prt.PR4_tirDx_num - 1
                ' Dia is the diameter of a circle with area PR4_tirDx_Aacc, taking π as 3.14, and
                ' never less than 4. Aacc = 50 gives about 7.98; Aacc = 1 gives 1.13, so 4 is
                ' used. It is computed even when the tieback is not active in this stage.
                Dia = Math.Max(4, Math.Sqrt(Module1_prt.PR4_tirDx_Aacc(I) / 3.14) * 2) 'diametro fune (capofuni solo quelli di destra)
                ' An inactive tieback still sets Dia, but adds nothing to the scene.
                If Module1_prt.PR4_tirDx_stpIns(I) <= stp And Module1_prt.PR4_tirDx_stpEli(I) > stp Then

                    ' l is the full tieback length: free length plus bonded length.
                    l = Module1_prt.PR4_tirDX_lunLib(I) + Module1_prt.PR4_tirDx_lunSig(I)
                    Dim l1 As Double
                    ' l1 is used below as the diameter of the bonded segment and of its end
                    ' spheres.
                    l1 = Module1_prt.PR4_schVin_phi(Module1_prt.PR4_tirDx_schVin(I))
                    'determinazione numeri
                    s1 = (3 / Module1_prt.PR4_tirDx_numM(I)) * 100
                    ' s1, the tieback spacing along y, is 300 / PR4_tirDx_numM: numM = 2 gives
                    ' 150. A PR5_tirDx_Vscud from 12 to 20 inclusive halves it, to 75 in that
                    ' case. PR5_tirDx_Vscud is one value shared by all right tiebacks.
                    If Module1_prt.PR5_tirDx_Vscud >= 12 And Module1_prt.PR5_tirDx_Vscud <= 20 Then
                        s1 = s1 * 0.5
                    End If
                    ' Same rounding as for the walls: dy = 600 and s1 = 150 give nst2 = 4 and nIt
                    ' = 2, with copies at y = 0, ±150 and ±300.
                    nst2 = Math.Floor(dy / s1)
                    ' This overwrites the nIt derived from the walls with the count for this
                    ' tieback. The strut block recomputes its own count, and no later block reads
                    ' nIt.
                    nIt = nst2 * 0.5
                    ' cb_tir_lung chooses between real lengths, with a bonded segment and end
                    ' spheres, and fixed 100-long arms that show only the direction.
                    If cb_tir_lung.Checked Then
                        ' With real lengths, PR1 reaches the end of the tieback and PR2 the end of
                        ' the free length, where the bonded part starts. LV is a fixed stub 100
                        ' long on the other side of the head. All three are turned by the same
                        ' angle, so they stay on one line.
                        PR1 = New G2dVettore(l, 0)
                        PR2 = New G2dVettore(Module1_prt.PR4_tirDX_lunLib(I), 0)
                        LV = New G2dVettore(-100, 0)

                        'rotazione
                        PR1.Ruota(-Module1_prt.PR4_tirDx_inc(I) * 0.017453292519943295) '=pi/180
                        ' All three vectors are turned by the same angle: -PR4_tirDx_inc in
                        ' degrees, converted to radians.
                        PR2.Ruota(-Module1_prt.PR4_tirDx_inc(I) * 0.017453292519943295)
                        LV.Ruota(-Module1_prt.PR4_tirDx_inc(I) * 0.017453292519943295)

                        ' The head sits on the x = 0 face at PR4_tirDx_Z0, taken as an absolute z.
                        PHa = P0.Traslato(0, 0, Module1_prt.PR4_tirDx_Z0(I))
                        ' PHar, where the bonded part begins, is the head moved by PR2, with u
                        ' mapped to x and v to z.
                        PHar = PHa.Traslato(PR2.u, 0, PR2.v)
                        ' PHme, the far end, lies l from the head along the same line.
                        PHme = PHa.Traslato(PR1.u, 0, PR1.v)
                        PHme2 = PHa.Traslato(LV.u, 0, LV.v)

                        '--- tratto libero
                        iele.Add(New XnaEleIVBCilindroColori(PHa, PHme, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                        ' The orange part covers only the bonded stretch, from PHar to PHme, over
                        ' the blue bar that runs the full length.
                        iele.Add(New XnaEleIVBCilindroColori(PHar, PHme, l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                        ' The yellow stub runs from the head to PHme2, 100 long on the other side
                        ' of the face.
                        iele.Add(New XnaEleIVBCilindroColori(PHa, PHme2, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                        ' The yellow end sphere has radius Dia, twice the bar radius.
                        iele.Add(New XnaEleIVBSferaColori(PHme2, Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                        ' Orange spheres of diameter l1 mark both ends of the bonded part.
                        iele.Add(New XnaEleIVBSferaColori(PHar, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                        iele.Add(New XnaEleIVBSferaColori(PHme, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))

                        '--- solido esterno
                        For I2 = 0 To nIt
                            ' The copies include I2 = 0, so the centre set drawn above is added
                            ' again: once at +0 and once at -0.
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHar.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme2.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                            iele.Add(New XnaEleIVBSferaColori(PHme2.Traslato(0, s1 * I2, 0), Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHar.Traslato(0, s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHme.Traslato(0, s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))

                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHar.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme2.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                            iele.Add(New XnaEleIVBSferaColori(PHme2.Traslato(0, -s1 * I2, 0), Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHar.Traslato(0, -s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHme.Traslato(0, -s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))

                        Next


                    Else
                        ' Without real lengths, both arms are a fixed 100 long, so only the
                        ' direction is shown. The centre set uses radius 2, and the copies use Dia
                        ' / 2.
                        PR1 = New G2dVettore(+100, 0)
                        LV = New G2dVettore(-100, 0)

                        'rotazione
                        PR1.Ruota(-Module1_prt.PR4_tirDx_inc(I) * 0.017453292519943295) '=pi/180
                        LV.Ruota(-Module1_prt.PR4_tirDx_inc(I) * 0.017453292519943295) '=pi/180

                        PHa = P0.Traslato(0, 0, Module1_prt.PR4_tirDx_Z0(I))
                        PHme = PHa.Traslato(PR1.u, 0, PR1.v)
                        PHme2 = PHa.Traslato(LV.u, 0, LV.v)

                        '--- tratto libero
                        iele.Add(New XnaEleIVBCilindroColori(PHa, PHme, 2, 2, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                        iele.Add(New XnaEleIVBCilindroColori(PHa, PHme2, 2, 2, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))

                        '--- solido esterno
                        For I2 = 0 To nIt
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme2.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme2.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                        Next

                    End If
                    ' A PR4_tirDx_tr_sez below 0 means no rotaia is drawn for this tieback.
                    If Module1_prt.PR4_tirDx_tr_sez(I) >= 0 Then
                        ' L0 is the rotaia's width along x and H0 its height along z.
                        Dim L0, H0 As Double
                        L0 = 20
                        H0 = 30
                        Dim lr As Double
                        ' lr is the rise over a horizontal run of H + H0 at the tieback's
                        ' inclination. Example: H = 60, H0 = 30 and 15° give 90 × 0.268 ≈ 24.1. H
                        ' is the right wall thickness set by the wall block.
                        lr = (H + H0) * Math.Tan(Module1_prt.PR4_tirDx_inc(I) * Math.PI / 180)
                        '--- rotaia
                        Dim PBa As G3dPunto
                        ' x = -H - L0/2 places the L0-wide box against the x = -H face. Its y
                        ' length of dy + H runs beyond the row of wall copies by H.
                        PBa = P0.Traslato(-H - L0 * 0.5, 0, Module1_prt.PR4_tirDx_Z0(I) + lr)
                        ' The rotaia is one box spanning the whole row of copies, centred at y =
                        ' 0. It is drawn once per active tieback, whatever nIt is.
                        iele.Add(New XnaEleIVBParallelepipedoColori( _
                            PBa, L0, dy + H, H0, _
                            Disegno3DConvertiColore(Color.LightSeaGreen), True))
                    End If
                End If
            Next
            ' Left tiebacks are drawn only when a left wall exists, even if PR4_tirSx_num is above
            ' 0.
            If Module1_prt.PR2_prtSx Then
                For I = 0 To Module1_prt.PR4_tirSx_num - 1
                    ' The left Dia uses the same formula, with PR4_tirSx_Aacc.
                    Dia = Math.Max(4, Math.Sqrt(Module1_prt.PR4_tirSx_Aacc(I) / 3.14) * 2) 'diametro fune (capofuni solo quelli di destra)
                    If Module1_prt.PR4_tirSx_stpIns(I) <= stp And Module1_prt.PR4_tirSx_stpEli(I) > stp Then
                        l = Module1_prt.PR4_tirSX_lunLib(I) + Module1_prt.PR4_tirSx_lunSig(I)
                        Dim l1 As Double
                        l1 = Module1_prt.PR4_schVin_phi(Module1_prt.PR4_tirSx_schVin(I))
                        'determinazione numeri
                        s1 = (3 / Module1_prt.PR4_tirSx_numM(I)) * 100
                        ' Like PR5_tirDx_Vscud on the right, a PR5_tirSx_Vscud from 12 to 20
                        ' inclusive halves s1. One value serves every left tieback.
                        If Module1_prt.PR5_tirSx_Vscud >= 12 And Module1_prt.PR5_tirSx_Vscud <= 20 Then
                            s1 = s1 * 0.5
                        End If
                        nst2 = Math.Floor(dy / s1)
                        nIt = nst2 * 0.5
                        If cb_tir_lung.Checked Then
                            ' This mirrors the right side: lengths are negated and the rotation
                            ' sign is flipped, so left tiebacks point toward -x.
                            PR1 = New G2dVettore(-l, 0)
                            PR2 = New G2dVettore(-Module1_prt.PR4_tirSX_lunLib(I), 0)
                            LV = New G2dVettore(+100, 0)

                            'rotazione
                            PR1.Ruota(+Module1_prt.PR4_tirSx_inc(I) * 0.017453292519943295)
                            PR2.Ruota(+Module1_prt.PR4_tirSx_inc(I) * 0.017453292519943295)
                            LV.Ruota(+Module1_prt.PR4_tirSx_inc(I) * 0.017453292519943295)




                            ' The left head sits on the left wall line x = -PR2_prt_dist, at the
                            ' absolute z PR4_tirSx_Z0.
                            PHa = P0.Traslato(-Module1_prt.PR2_prt_dist, 0, Module1_prt.PR4_tirSx_Z0(I))
                            PHar = PHa.Traslato(PR2.u, 0, PR2.v)
                            PHme = PHa.Traslato(PR1.u, 0, PR1.v)
                            PHme2 = PHa.Traslato(LV.u, 0, LV.v)

                            '--- tratto libero
                            iele.Add(New XnaEleIVBCilindroColori(PHa, PHme, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHar, PHme, l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa, PHme2, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                            iele.Add(New XnaEleIVBSferaColori(PHme2, Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHar, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                            iele.Add(New XnaEleIVBSferaColori(PHme, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))

                            '--- solido esterno
                            For I2 = 0 To nIt
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHar.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme2.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                                iele.Add(New XnaEleIVBSferaColori(PHme2.Traslato(0, s1 * I2, 0), Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori(PHar.Traslato(0, s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori(PHme.Traslato(0, s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))

                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHar.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), l1 * 0.5, l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme2.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                                iele.Add(New XnaEleIVBSferaColori(PHme2.Traslato(0, -s1 * I2, 0), Dia, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori(PHar.Traslato(0, -s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                                iele.Add(New XnaEleIVBSferaColori(PHme.Traslato(0, -s1 * I2, 0), l1 * 0.5, Disegno3DConvertiColore(Color.DarkOrange), Disegno3DConvertiColore(Color.DarkOrange), 6, 6))
                            Next

                        Else
                            ' The fixed left arms are 100 toward -x, with a 100 stub toward +x.
                            ' Unlike on the right, the centre set here uses radius Dia/2 instead
                            ' of 2.
                            PR1 = New G2dVettore(-100, 0)
                            LV = New G2dVettore(+100, 0)

                            'rotazione
                            PR1.Ruota(+Module1_prt.PR4_tirSx_inc(I) * 0.017453292519943295)
                            LV.Ruota(+Module1_prt.PR4_tirSx_inc(I) * 0.017453292519943295)

                            PHa = P0.Traslato(-Module1_prt.PR2_prt_dist, 0, Module1_prt.PR4_tirSx_Z0(I))
                            PHme = PHa.Traslato(PR1.u, 0, PR1.v)
                            PHme2 = PHa.Traslato(LV.u, 0, LV.v)

                            '--- tratto libero
                            iele.Add(New XnaEleIVBCilindroColori(PHa, PHme, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                            iele.Add(New XnaEleIVBCilindroColori(PHa, PHme2, Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))

                            '--- solido esterno
                            For I2 = 0 To nIt
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, s1 * I2, 0), PHme2.Traslato(0, s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.Blue), 6, 1, True))
                                iele.Add(New XnaEleIVBCilindroColori(PHa.Traslato(0, -s1 * I2, 0), PHme2.Traslato(0, -s1 * I2, 0), Dia * 0.5, Dia * 0.5, Disegno3DConvertiColore(Color.Yellow), Disegno3DConvertiColore(Color.Yellow), 6, 1, True))
                            Next

                        End If
                        ' As on the right, a negative PR4_tirSx_tr_sez skips the rotaia.
                        If Module1_prt.PR4_tirSx_tr_sez(I) >= 0 Then
                            Dim L0, H0 As Double
                            L0 = 20
                            H0 = 30
                            Dim lr As Double
                            ' lr uses the left thickness Hsx: Hsx = 40 at 10° gives (40 + 30) ×
                            ' 0.176 ≈ 12.3.
                            lr = (Hsx + H0) * Math.Tan(Module1_prt.PR4_tirSx_inc(I) * Math.PI / 180)
                            '--- rotaia

                            Dim PBa As G3dPunto
                            ' The left rotaia sits against x = -PR2_prt_dist + Hsx, the left
                            ' wall's inner face. Hsx comes from the left wall block.
                            PBa = P0.Traslato(-Module1_prt.PR2_prt_dist + Hsx + L0 * 0.5, 0, Module1_prt.PR4_tirSx_Z0(I) + lr)
                            ' The left rotaia runs dy + Hsx along y.
                            iele.Add(New XnaEleIVBParallelepipedoColori( _
                                PBa, L0, dy + Hsx, H0, _
                                Disegno3DConvertiColore(Color.LightSeaGreen), True))

                        End If
                    End If
                Next
            End If
        End If

        '-----------------------------------------------------------------------
        'PUNTONI
        '----------------------------------------------------------------------
        If cb_punt.Checked Then
            ' Struts are drawn only with cb_punt. Each active strut gets a centre body and copies
            ' at ±s1·i1a along y.
            Dim Lng As Double
            Dim i1a As Integer
            For I = 0 To PR4_pun_num - 1
                If PR4_pun_stpIns(I) <= stp And PR4_pun_stpEli(I) > stp Then
                    ' nsez now holds the strut's own section. No later block reads it.
                    nsez = PR4_pun_sez(I)
                    ' Spacing and count follow the tiebacks, but use the strut section's
                    ' PR2_sez_int: a value of 1 gives s1 = 300.
                    s1 = (3 / PR2_sez_int(nsez)) * 100
                    ' dy = 600 and s1 = 300 give nst2 = 2 and nIt = 1, so struts are drawn at y =
                    ' 0 and ±300.
                    nst2 = Math.Floor(dy / s1)
                    nIt = nst2 * 0.5

                    'valutazione lunghezza
                    If Module1_prt.PR2_prtSx Then
                        ' With two walls, the strut length is the clear gap between them. Example:
                        ' PR2_prt_dist = 1000 and H = Hsx = 60 give 880. With one wall,
                        ' PR4_pun_lung is used instead.
                        Lng = PR2_prt_dist - H - Hsx
                    Else
                        Lng = PR4_pun_lung(I)
                    End If


                    ' Only rectangular strut sections are drawn; other section types add nothing.
                    If Module1_prt.PR2_sez_tipoSez(nsez) = Module1_prt.tipo_sezione.rettangolare Then
                        '--- parallelepipedo: piano verticale
                        Dim Ly As Double
                        Dim Lm, Hm As Double
                        Dim Pa, Pa1, Pa2 As G3dPunto
                        Pa = P0.Traslato(-H - Lng * 0.5, 0, PR4_pun_Z0(I))
                        ' Pa1 is the strut end on the right wall's x = -H face, at PR4_pun_Z0.
                        Pa1 = P0.Traslato(-H, 0, PR4_pun_Z0(I))

                        ' Ly is the drop across Lng at angle PR4_pun_rot: Lng = 880 and 5° give
                        ' about 77.
                        Ly = Lng * Math.Tan(PR4_pun_rot(I) * Math.PI / 180)

                        Ly = Lng * Math.Tan(PR4_pun_rot(I) * Math.PI / 180)
                        ' The far end is Lng further toward -x and Ly lower: Lng = 880 at 5° puts
                        ' it at x = -H - 880, about 77 below Pa1. With two walls, -H - Lng equals
                        ' -PR2_prt_dist + Hsx, the left wall's inner face.
                        Pa2 = P0.Traslato(-H - Lng, 0, PR4_pun_Z0(I) - Ly)

                        Dim v1 As G3dVettore
                        ' v1 points from Pa1 to Pa2.
                        v1 = New G3dVettore(Pa1, Pa2)
                        ' With one wall, the far end is reset to exactly Lng from Pa1, along the
                        ' direction from Pa1 to Pa2.
                        If Module1_prt.PR2_prtSx = False Then
                            ' Example: Lng = 500 at 5°. Before the reset v1 is about 501.9 long;
                            ' after it, Pa2 lies 500 from Pa1 and reaches about 498.1 in x.
                            v1.Modulo = Lng
                            Pa2 = Pa1.Traslato(v1)
                        End If

                        ' Lm and Hm are half the section sides. v2 (along z, turned with the strut
                        ' about y) and v3 (along y) span the end rectangle, which measures 2·Lm by
                        ' 2·Hm.
                        Lm = PR2_sez_rett_H(nsez) * 0.5
                        Hm = PR2_sez_rett_B(nsez) * 0.5
                        Dim v2, v3, v4 As G3dVettore
                        ' v2 starts along +z with length Lm, and v3 along +y with length Hm. v4 is
                        ' the unit y axis, used as the rotation axis.
                        v2 = New G3dVettore(0, 0, 1, Lm)
                        v3 = New G3dVettore(0, 1, 0, Hm)
                        v4 = New G3dVettore(0, 1, 0)
                        ' v2 is turned about y by the strut angle, so the end rectangle tilts with
                        ' the strut. v3 lies on that axis and is left unchanged.
                        v2.Ruota(-PR4_pun_rot(I) * Math.PI / 180, v4)

                        Dim SP3d1, SP3d3 As G3dPolilinea
                        ' This is a closed rectangle: vertex 4 repeats vertex 0, hence the 5
                        ' slots.
                        SP3d1 = New G3dPolilinea(5)
                        ' The corners go +v2+v3, -v2+v3, -v2-v3, +v2-v3, so the outline runs round
                        ' the rectangle without crossing itself.
                        SP3d1.set_Vertice(0, Pa1.Traslato(v2).Traslato(v3))
                        SP3d1.set_Vertice(1, Pa1.Traslato(-1 * v2).Traslato(v3))
                        SP3d1.set_Vertice(2, Pa1.Traslato(-1 * v2).Traslato(-1 * v3))
                        SP3d1.set_Vertice(3, Pa1.Traslato(v2).Traslato(-1 * v3))
                        SP3d1.set_Vertice(4, SP3d1.Vertice(0))

                        SP3d3 = New G3dPolilinea(5)
                        ' The far outline uses the same corner order around Pa2, so joining the
                        ' two outlines vertex by vertex gives the four side faces.
                        SP3d3.set_Vertice(0, Pa2.Traslato(v2).Traslato(v3))
                        SP3d3.set_Vertice(1, Pa2.Traslato(-1 * v2).Traslato(v3))
                        SP3d3.set_Vertice(2, Pa2.Traslato(-1 * v2).Traslato(-1 * v3))
                        SP3d3.set_Vertice(3, Pa2.Traslato(v2).Traslato(-1 * v3))
                        SP3d3.set_Vertice(4, SP3d3.Vertice(0))

                        ' The centre strut gets both end faces and its side faces. The copies
                        ' follow at ±s1·i1a.
                        iele.Add(New XnaEleIVBPoligono3dColori(SP3d3, Disegno3DConvertiColore(Color.CornflowerBlue), True))
                        iele.Add(New XnaEleIVBPoligono3dColori(SP3d1, Disegno3DConvertiColore(Color.CornflowerBlue), True))

                        ' These are the side faces of the centre strut, joining the far outline to
                        ' the near one.
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(SP3d3, SP3d1, Disegno3DConvertiColore(Color.CornflowerBlue), Disegno3DConvertiColore(Color.CornflowerBlue), 1, True))
                        ' At i1a = 0 the centre strut is added twice more, once for each
                        ' direction.
                        For i1a = 0 To nIt
                            Dim SP3d2, SP3d4 As G3dPolilinea, SP3dA2, SP3dA4 As G3dPolilinea
                            ' Only clones are moved, so SP3d1 and SP3d3 stay at y = 0 for every
                            ' copy.
                            SP3d2 = SP3d1.Clone
                            SP3d4 = SP3d1.Clone
                            SP3dA2 = SP3d3.Clone
                            SP3dA4 = SP3d3.Clone

                            Dim v5 As New G3dVettore(0, s1 * i1a, 0)
                            Dim v6 As New G3dVettore(0, -s1 * i1a, 0)
                            SP3d2.Trasla(v5)

                            SP3dA2.Trasla(v5)
                            iele.Add(New XnaEleIVBPoligono3dColori(SP3dA2, Disegno3DConvertiColore(Color.CornflowerBlue), True))
                            iele.Add(New XnaEleIVBPoligono3dColori(SP3d2, Disegno3DConvertiColore(Color.CornflowerBlue), True))
                            iele.Add(New XnaEleIVBPoli3dCollegateColori(SP3dA2, SP3d2, Disegno3DConvertiColore(Color.CornflowerBlue), Disegno3DConvertiColore(Color.CornflowerBlue), 1, True))

                            SP3d4.Trasla(v6)
                            SP3dA4.Trasla(v6)
                            iele.Add(New XnaEleIVBPoligono3dColori(SP3dA4, Disegno3DConvertiColore(Color.CornflowerBlue), True))
                            iele.Add(New XnaEleIVBPoligono3dColori(SP3d4, Disegno3DConvertiColore(Color.CornflowerBlue), True))
                            iele.Add(New XnaEleIVBPoli3dCollegateColori(SP3dA4, SP3d4, Disegno3DConvertiColore(Color.CornflowerBlue), Disegno3DConvertiColore(Color.CornflowerBlue), 1, True))
                        Next

                    End If
                End If
            Next
        End If
        '---------------------------------------------------------------------- 
        'CARICHI NASTRIFORMI (su mezzo estradosso e sottoposti a riempimento)
        '---------------------------------------------------------------------- 
        If cb_car_Nastr.Checked Then
            ' Strip loads are boxes resting on their Z0 level, with heights scaled from their
            ' intensities.
            Dim H1, hc As Double
            Dim Ln As Double
            Dim PT1 As G3dPunto

            ' Ln is the height, in drawing units, of the box for the most negative intensity.
            Ln = 50
            ' H1 starts at 0 and becomes the most negative intensity among all strip loads on both
            ' sides, whatever their stage. Box heights therefore keep one scale in every stage.
            H1 = 0
            'calcolo rif per vari carichi (max ordinata tra tutti)
            For I = 0 To Module1_prt.PR5_cNasDx_num - 1
                ' Only negative intensities lower H1, so the reference is the most negative value,
                ' not the largest magnitude.
                H1 = Math.Min(H1, Module1_prt.PR5_cNasDx_int1(I))
                H1 = Math.Min(H1, Module1_prt.PR5_cNasDx_int2(I))
            Next

            For I = 0 To Module1_prt.PR5_cNasSx_num - 1
                H1 = Math.Min(H1, Module1_prt.PR5_cNasSx_int1(I))
                H1 = Math.Min(H1, Module1_prt.PR5_cNasSx_int2(I))
            Next
            '--- lato destro
            For I = 0 To Module1_prt.PR5_cNasDx_num - 1
                If Module1_prt.PR5_cNasDx_stpIns(I) <= stp And Module1_prt.PR5_cNasDx_stpEli(I) > stp Then
                    ' The load holding the most negative intensity gets height Ln = 50, and the
                    ' others are scaled in proportion. Example: H1 = -20 and this load's lower end
                    ' -10 give hc = 25. A negative result or 0/0 (NaN) is set to 0, which flattens
                    ' the box.
                    hc = (Ln * Math.Min(Module1_prt.PR5_cNasDx_int1(I), Module1_prt.PR5_cNasDx_int2(I))) / H1
                    If hc < 0 Or Double.IsNaN(hc) Then hc = 0
                    ' The box centre is half a width beyond PR5_cNasDx_dist and half a height
                    ' above PR5_cNasDx_Z0. The box therefore starts at that distance and rests on
                    ' that level.
                    PT1 = New G3dPunto(Module1_prt.PR5_cNasDx_dist(I) + Module1_prt.PR5_cNasDx_larg(I) * 0.5, 0, Module1_prt.PR5_cNasDx_Z0(I) + hc * 0.5)
                    Dim PT2 As G3dPunto
                    ' The label goes at the front edge, y = -dy/2, 15 above the box top.
                    PT2 = PT1.Traslato(0, -dy * 0.5, hc * 0.5 + 15)
                    ' Colour is chosen by load index, so loads with the same index share a colour
                    ' on both sides.
                    iele.Add(New XnaEleIVBParallelepipedoColori(PT1, Module1_prt.PR5_cNasDx_larg(I), dy, hc, Disegno3DConvertiColore(Col.Arcobaleno15(I)), True))
                    ' Equal end values print a single intensity; otherwise the range is printed.
                    If Module1_prt.PR5_cNasDx_int1(I) = Module1_prt.PR5_cNasDx_int2(I) Then
                        ' The strip labels print values with default formatting. The uniform-load
                        ' labels below use two decimals (N2).
                        iele.Add(New XnaEleTesto2D(PT2, _
                            String.Format("{0} daN/cm", Module1_prt.PR5_cNasDx_int1(I)), _
                            Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))
                    Else
                        iele.Add(New XnaEleTesto2D(PT2, _
                            String.Format("da {0} daN/cm a {1} daN/cm", Module1_prt.PR5_cNasDx_int1(I), Module1_prt.PR5_cNasDx_int2(I)), _
                            Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                    End If
                End If
            Next
            '--- lato sinistro
            If Module1_prt.PR2_prtSx Then
                For I = 0 To Module1_prt.PR5_cNasSx_num - 1
                    If Module1_prt.PR5_cNasSx_stpIns(I) <= stp And Module1_prt.PR5_cNasSx_stpEli(I) > stp Then
                        hc = (Ln * Math.Min(Module1_prt.PR5_cNasSx_int1(I), Module1_prt.PR5_cNasSx_int2(I))) / H1
                        If hc < 0 Or Double.IsNaN(hc) Then hc = 0
                        ' The left strip boxes mirror the right ones: their inner edge is
                        ' PR5_cNasSx_dist beyond the left wall line, toward -x.
                        PT1 = New G3dPunto( _
                            -Module1_prt.PR2_prt_dist - Module1_prt.PR5_cNasSx_dist(I) - Module1_prt.PR5_cNasSx_larg(I) * 0.5, 0, Module1_prt.PR5_cNasSx_Z0(I) + hc * 0.5)
                        Dim PT2 As G3dPunto
                        PT2 = PT1.Traslato(0, -dy * 0.5, hc * 0.5 + 15)

                        iele.Add(New XnaEleIVBParallelepipedoColori(PT1, Module1_prt.PR5_cNasSx_larg(I), dy, hc, Disegno3DConvertiColore(Col.Arcobaleno15(I)), True))
                        If Module1_prt.PR5_cNasSx_int1(I) = Module1_prt.PR5_cNasSx_int2(I) Then
                            iele.Add(New XnaEleTesto2D(PT2, _
                                String.Format("{0} daN/cm", Module1_prt.PR5_cNasSx_int1(I)), _
                                Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))
                        Else
                            iele.Add(New XnaEleTesto2D(PT2, _
                                String.Format("da {0} daN/cm a {1} daN/cm", Module1_prt.PR5_cNasSx_int1(I), Module1_prt.PR5_cNasSx_int2(I)), _
                                Alli, 0.4, Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.WhiteSmoke)))

                        End If
                    End If
                Next
            End If
        End If

        '----------------------------------------------------------------------
        'carichi uniformemente distribuiti (su piano campagna) 
        '----------------------------------------------------------------------
        If cb_car_Unif.Checked Then
            ' Uniform loads are boxes of fixed thickness 10 spanning dx; they are not scaled by
            ' intensity.
            Dim PT1, PT2 As G3dPunto
            '--- lato destro
            For I = 0 To Module1_prt.PR5_cUnifDx_num - 1
                If Module1_prt.PR5_cUnifDx_stpIns(I) <= stp And Module1_prt.PR5_cUnifDx_stpEli(I) > stp Then
                    ' A box 10 thick centred at Z0 + 5 rests on Z0 and covers x = 0 to dx on the
                    ' right side.
                    PT1 = New G3dPunto(dx * 0.5, 0, Module1_prt.PR5_cUnifDx_Z0(I) + 5)
                    ' The label sits 80 past the box's outer edge at x = dx, at the front y =
                    ' -dy/2, and 2 above the box centre.
                    PT2 = PT1.Traslato(dx * 0.5 + 80, -dy * 0.5, 2)
                    iele.Add(New XnaEleIVBParallelepipedoColori(PT1, dx, dy, 10, Disegno3DConvertiColore(Color.Blue), True))
                    iele.Add(New XnaEleTesto2D(PT2, String.Format("{0:N2} daN/cm", Module1_prt.PR5_cUnifDx_int(I)), Alli, 0.4, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.WhiteSmoke)))
                End If
            Next
            If Module1_prt.PR2_prtSx Then
                '--- lato sinistro
                For I = 0 To Module1_prt.PR5_cUnifSx_num - 1
                    If Module1_prt.PR5_cUnifSx_stpIns(I) <= stp And Module1_prt.PR5_cUnifSx_stpEli(I) > stp Then
                        ' On the left, the box covers x = -PR2_prt_dist - dx to -PR2_prt_dist.
                        PT1 = New G3dPunto(-Module1_prt.PR2_prt_dist - dx * 0.5, 0, Module1_prt.PR5_cUnifSx_Z0(I) + 5)
                        ' The left label sits 80 past the left box's outer edge, toward -x.
                        PT2 = PT1.Traslato(-dx * 0.5 - 80, -dy * 0.5, 2)
                        iele.Add(New XnaEleIVBParallelepipedoColori(PT1, dx, dy, 10, Disegno3DConvertiColore(Color.Blue), True))

                        iele.Add(New XnaEleTesto2D(PT2, String.Format("{0:N2} daN/cm", Module1_prt.PR5_cUnifSx_int(I)), Alli, 0.4, Disegno3DConvertiColore(Color.Blue), Disegno3DConvertiColore(Color.WhiteSmoke)))
                    End If
                Next
            End If
        End If
        ' Sk selects the stage column for every strata array: centre, right and left. It is also
        ' the index written back into PR1_strDx_incl and PR1_strSx_incl.
        Dim Sk As Integer
        ' When PR1_BloccaStep(stp) is set, every strata array is read at stage 0; otherwise at
        ' stp. The excavation level and the machine still use stp.
        If PR1_BloccaStep(stp) Then
            Sk = 0
        Else
            Sk = stp
        End If

        '----------------------------------------------------------------------
        'ESCAVAZIONI
        '----------------------------------------------------------------------
        If cb_esc.Checked Then

            ' The excavator is built from fixed offsets relative to PD. Only its level follows
            ' PR1_step_scav(stp).
            Dim PD As G3dPunto
            ' The machine is placed from PR1_step_scav(stp). Every part is built relative to PD or
            ' to PoliE vertex 0, then all are shifted together.
            PD = P0.Traslato(-200, 0, Module1_prt.PR1_step_scav(stp))

            Dim PoliE, PoliEs As G3dPolilinea
            ' PoliE is an 80 × 80 square, 150 above PD, offset -40 in x and y so that it is
            ' centred on PD's x and y.
            PoliE = New G3dPolilinea(5)
            PoliE.set_Vertice(0, PD.Traslato(-40, -40, 150))
            PoliE.set_Vertice(1, PoliE.Vertice(0).Traslato(80, 0, 0))
            PoliE.set_Vertice(2, PoliE.Vertice(0).Traslato(80, 80, 0))
            PoliE.set_Vertice(3, PoliE.Vertice(0).Traslato(0, 80, 0))
            PoliE.set_Vertice(4, PoliE.Vertice(0))

            PoliEs = New G3dPolilinea(5)
            ' PoliEs is a rectangle in the plane 120 beyond vertex 0 in x. It is 50 wide in y,
            ' inset 15 on each side, and lies between 120 and 150 above PoliE.
            PoliEs.set_Vertice(0, PoliE.Vertice(0).Traslato(120, 15, 150))
            PoliEs.set_Vertice(1, PoliE.Vertice(0).Traslato(120, 15, 120))
            PoliEs.set_Vertice(2, PoliE.Vertice(3).Traslato(120, -15, 120))
            PoliEs.set_Vertice(3, PoliE.Vertice(3).Traslato(120, -15, 150))
            PoliEs.set_Vertice(4, PoliEs.Vertice(0))

            Dim poliE1, PoliEs1 As G3dPolilinea
            poliE1 = New G3dPolilinea(5)
            ' poliE1 starts from PoliEs and pulls its lower edge back 20 in x.
            poliE1.set_Vertice(0, PoliEs.Vertice(0))
            poliE1.set_Vertice(1, PoliEs.Vertice(1).Traslato(-20, 0, 0))
            poliE1.set_Vertice(2, PoliEs.Vertice(2).Traslato(-20, 0, 0))
            poliE1.set_Vertice(3, PoliEs.Vertice(3))
            poliE1.set_Vertice(4, poliE1.Vertice(0))

            PoliEs1 = New G3dPolilinea(5)
            ' PoliEs1 lies 180 lower than poliE1 and 100 to 120 further in +x.
            PoliEs1.set_Vertice(0, poliE1.Vertice(0).Traslato(100, 0, -180))
            PoliEs1.set_Vertice(1, poliE1.Vertice(1).Traslato(120, 0, -180))
            PoliEs1.set_Vertice(2, poliE1.Vertice(2).Traslato(120, 0, -180))
            PoliEs1.set_Vertice(3, poliE1.Vertice(3).Traslato(100, 0, -180))
            PoliEs1.set_Vertice(4, PoliEs1.Vertice(0))

            'Spostamento
            PoliE.Trasla(New G3dVettore(-150, 0, 0))
            ' The same shift is applied to all four outlines and to PD before anything is added,
            ' so the parts stay aligned. P2 is taken after the shift.
            PoliEs.Trasla(New G3dVettore(-150, 0, 0))
            poliE1.Trasla(New G3dVettore(-150, 0, 0))
            PoliEs1.Trasla(New G3dVettore(-150, 0, 0))
            PD = PD + New G3dVettore(-150, 0, 0)

            ' Joining the square to PoliEs gives one member, and joining poliE1 to PoliEs1 gives
            ' the next.
            iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliE, PoliEs, _
                            Disegno3DConvertiColore(Color.Yellow), _
                            Disegno3DConvertiColore(Color.Yellow), 1, True))

            iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE1, PoliEs1, _
                            Disegno3DConvertiColore(Color.Yellow), _
                            Disegno3DConvertiColore(Color.Yellow), 1, True))

            Dim P2 As G3dPunto
            ' P2 is the midpoint of PoliEs1's upper edge, vertices 0 and 3. It anchors the two
            ' black blocks below it.
            P2 = G3d.PuntoMedio(PoliEs1.Vertice(0), PoliEs1.Vertice(3), 0.5)
            iele.Add(New XnaEleIVBParallelepipedoColori(P2.Traslato(0, 0, -25), 20, 100, 80, Disegno3DConvertiColore(Color.Black), True))
            iele.Add(New XnaEleIVBParallelepipedoColori(P2.Traslato(-35, 0, -55), 80, 100, 20, Disegno3DConvertiColore(Color.Black), True))

            ' The red body measures 200 × 250 × 100. It is centred 100 above PD and shifted 40
            ' toward -x.
            iele.Add(New XnaEleIVBParallelepipedoColori(PD.Traslato(-40, 0, 100), 200, 250, 100, Disegno3DConvertiColore(Color.Red), True))
            ' Four black cylinders of radius 50 run from y = ±100 to ±160, at x = PD + 50 and PD -
            ' 100, 50 above PD.
            iele.Add(New XnaEleIVBCilindroColori(PD.Traslato(50, 100, 50), PD.Traslato(50, 160, 50), 50, 50, _
            Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.Black), 8, 4))
            iele.Add(New XnaEleIVBCilindroColori(PD.Traslato(50, -100, 50), PD.Traslato(50, -160, 50), 50, 50, _
             Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.Black), 8, 4))
            iele.Add(New XnaEleIVBCilindroColori(PD.Traslato(-100, -100, 50), PD.Traslato(-100, -160, 50), 50, 50, _
                   Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.Black), 8, 4))
            iele.Add(New XnaEleIVBCilindroColori(PD.Traslato(-100, 100, 50), PD.Traslato(-100, 160, 50), 50, 50, _
                   Disegno3DConvertiColore(Color.Black), Disegno3DConvertiColore(Color.Black), 8, 4))
            ' Two black blocks measuring 150 × 60 × 100 sit at y = ±130, between the cylinder
            ' pairs.
            iele.Add(New XnaEleIVBParallelepipedoColori(PD.Traslato(-25, 130, 50), 150, 60, 100, Disegno3DConvertiColore(Color.Black), True))
            iele.Add(New XnaEleIVBParallelepipedoColori(PD.Traslato(-25, -130, 50), 150, 60, 100, Disegno3DConvertiColore(Color.Black), True))

        End If


        '----------------------------------------------------------------------
        'STRATI - sinistri etc
        '----------------------------------------------------------------------
        '--- altezza parete -----------------------------------------------'
        Dim S As String
        ' s102 is the x extent of the soil between the walls. The central water block reuses its
        ' last value.
        Dim s102 As Double

        Dim i3 As Integer
        ' Layers run from the deepest index up to 0. The deepest one is extended downward, and
        ' each of the others ends at the next layer's top, so PR1_strCn_Z0 must decrease as the
        ' index grows.
        For i3 = Module1_prt.PR1_strCn_num(Sk) - 1 To 0 Step -1
            S = ""
            ' Drained layers show c' and phi'; undrained ones show only Su, read from the same C
            ' array.
            If Module1_prt.PR1_strCn_Vdr(i3, Sk) Then
                S = "(c'= " & Module1_prt.PR1_strCn_C(i3, Sk).ToString & ", phi' = " & Module1_prt.PR1_strCn_Phi(i3, Sk).ToString & ")"
            Else
                S = "(Su = " & Module1_prt.PR1_strCn_C(i3, Sk).ToString & ")"
            End If
            ' The soil between the walls extends toward -x from the right wall: to PR2_prt_dist
            ' when a left wall exists, otherwise dz.
            If Module1_prt.PR2_prtSx Then
                s102 = Module1_prt.PR2_prt_dist
            Else
                s102 = dz
            End If
            Dim zap As Double

            ' zap is the lower of the excavation level and the layer top, so the soil between the
            ' walls is cut at the excavation bottom. Example: level -300 and layer top -100 give
            ' -300.
            If Module1_prt.PR1_step_scav(stp) < Module1_prt.PR1_strCn_Z0(i3, Sk) Then
                zap = Module1_prt.PR1_step_scav(stp)
            Else
                zap = Module1_prt.PR1_strCn_Z0(i3, Sk)
            End If
            ' The deepest central layer gets the open depth z1. Every other layer ends at the next
            ' layer's top.
            If i3 = Module1_prt.PR1_strCn_num(Sk) - 1 Then
                Dim z1 As Double

                ' The deepest layer reaches 500 below the toe of the longer wall. Example: longest
                ' wall 1200 and zap -800 give z1 = 900, a bottom at -1700. If zap is already below
                ' that toe, a fixed 500 is used. z1 is never below 500.
                If -zap < Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung) Then
                    z1 = Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung) + zap + 500
                Else
                    z1 = 500
                End If
                Dim poliE1, poliEs1 As G3dPolilinea

                ' This is the outline at y = -dy/2: from (0, zap) down z1, then -s102 in x, then
                ' back up. Vertex 4 closes it.
                poliE1 = New G3dPolilinea(5)
                poliE1.set_Vertice(0, P0.Traslato(0, -dy * 0.5, zap))
                poliE1.set_Vertice(1, poliE1.Vertice(0).Traslato(0, 0, -z1))
                poliE1.set_Vertice(2, poliE1.Vertice(1).Traslato(-s102, 0, 0))
                poliE1.set_Vertice(3, poliE1.Vertice(0).Traslato(-s102, 0, 0))
                poliE1.set_Vertice(4, poliE1.Vertice(0))

                poliEs1 = New G3dPolilinea(2)
                poliEs1.set_Vertice(0, poliE1.Vertice(0))
                poliEs1.set_Vertice(1, poliE1.Vertice(1))

                Dim PoliEs1s1 As G3dPolilinea
                PoliEs1s1 = New G3dPolilinea(2)
                ' PoliEs1s1 is the far vertical edge, at x = -s102. Joined with its +y partner, it
                ' closes the slab's far face.
                PoliEs1s1.set_Vertice(0, poliE1.Vertice(3))
                PoliEs1s1.set_Vertice(1, poliE1.Vertice(2))

                Dim polie2, PoliEs2 As G3dPolilinea
                polie2 = New G3dPolilinea(5)
                ' This is the same outline at y = +dy/2.
                polie2.set_Vertice(0, P0.Traslato(0, dy * 0.5, zap))
                polie2.set_Vertice(1, polie2.Vertice(0).Traslato(0, 0, -z1))
                polie2.set_Vertice(2, polie2.Vertice(1).Traslato(-s102, 0, 0))
                polie2.set_Vertice(3, polie2.Vertice(0).Traslato(-s102, 0, 0))
                polie2.set_Vertice(4, polie2.Vertice(0))

                PoliEs2 = New G3dPolilinea(2)
                PoliEs2.set_Vertice(0, polie2.Vertice(0))
                PoliEs2.set_Vertice(1, polie2.Vertice(1))

                Dim Poliee1s2 As G3dPolilinea
                Poliee1s2 = New G3dPolilinea(2)
                Poliee1s2.set_Vertice(0, polie2.Vertice(3))
                Poliee1s2.set_Vertice(1, polie2.Vertice(2))

                ' The transparent option draws the slab at alpha 0.6.
                If cb_str_tr.Checked Then
                    ' Joining the outlines at y = -dy/2 and y = +dy/2 gives the slab's sides. The
                    ' second call closes the face at x = -s102.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE1, polie2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1s1, Poliee1s2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                Else
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE1, polie2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1, True))
                    ' The opaque far face passes one flag fewer than the transparent one. In the
                    ' branch for the other layers, the opaque far face passes True.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1s1, Poliee1s2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1))
                End If
                ' P01 and P02 become the midpoints of the near and far vertical edges; the label
                ' is anchored at their midpoint.
                P01 = G3d.PuntoMedio(poliE1.Vertice(0), poliE1.Vertice(1), 0.5)
                P02 = G3d.PuntoMedio(poliE1.Vertice(2), poliE1.Vertice(3), 0.5)

                ' The layer name comes from PR1_strDx_txt at index i3, while the c, phi and Su
                ' values come from the PR1_strCn arrays.
                S = PR1_strDx_txt(i3, Sk) & System.Environment.NewLine & S
                ' The label sits at the centre of the front face, 15 above it, with the layer name
                ' on the first line.
                iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.WhiteSmoke)))

            Else
                Dim PE1 As Double

                ' PE1 is the thickness left after the cut, down to the next layer's top. When the
                ' excavation lies below this layer's bottom, PE1 is negative: zap -300 with the
                ' next top at -200 gives -100, and the check below skips the layer.
                PE1 = zap - Module1_prt.PR1_strCn_Z0(i3 + 1, Sk)


                Dim poliE1, poliEs1 As G3dPolilinea

                ' This is the outline of the cut layer at y = -dy/2, running from zap down by PE1.
                poliE1 = New G3dPolilinea(5)
                poliE1.set_Vertice(0, P0.Traslato(0, -dy * 0.5, zap))
                poliE1.set_Vertice(1, poliE1.Vertice(0).Traslato(0, 0, -PE1))
                poliE1.set_Vertice(2, poliE1.Vertice(1).Traslato(-s102, 0, 0))
                poliE1.set_Vertice(3, poliE1.Vertice(0).Traslato(-s102, 0, 0))
                poliE1.set_Vertice(4, poliE1.Vertice(0))

                ' A layer is drawn only when its lower edge is not above its upper one. PE1 = 0
                ' still passes and adds a flat slab.
                If poliE1.Vertice(1).z <= poliE1.Vertice(0).z Then

                    poliEs1 = New G3dPolilinea(2)
                    poliEs1.set_Vertice(0, poliE1.Vertice(0))
                    poliEs1.set_Vertice(1, poliE1.Vertice(1))

                    Dim PoliEs1s1 As G3dPolilinea
                    PoliEs1s1 = New G3dPolilinea(2)
                    PoliEs1s1.set_Vertice(0, poliE1.Vertice(3))
                    PoliEs1s1.set_Vertice(1, poliE1.Vertice(2))
                    Dim polie2, PoliEs2 As G3dPolilinea
                    polie2 = New G3dPolilinea(5)
                    polie2.set_Vertice(0, P0.Traslato(0, dy * 0.5, zap))
                    polie2.set_Vertice(1, polie2.Vertice(0).Traslato(0, 0, -PE1))
                    polie2.set_Vertice(2, polie2.Vertice(1).Traslato(-s102, 0, 0))
                    polie2.set_Vertice(3, polie2.Vertice(0).Traslato(-s102, 0, 0))
                    polie2.set_Vertice(4, polie2.Vertice(0))

                    PoliEs2 = New G3dPolilinea(2)
                    PoliEs2.set_Vertice(0, polie2.Vertice(0))
                    PoliEs2.set_Vertice(1, polie2.Vertice(1))

                    Dim Poliee1s2 As G3dPolilinea
                    Poliee1s2 = New G3dPolilinea(2)
                    Poliee1s2.set_Vertice(0, polie2.Vertice(3))
                    Poliee1s2.set_Vertice(1, polie2.Vertice(2))

                    If cb_str_tr.Checked Then
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE1, polie2, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1s1, Poliee1s2, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))

                    Else
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE1, polie2, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1, True))
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1s1, Poliee1s2, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1, True))
                    End If
                    P01 = G3d.PuntoMedio(poliE1.Vertice(0), poliE1.Vertice(1), 0.5)
                    P02 = G3d.PuntoMedio(poliE1.Vertice(2), poliE1.Vertice(3), 0.5)

                    S = PR1_strDx_txt(i3, Sk) & System.Environment.NewLine & S
                    iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.WhiteSmoke)))
                End If

            End If
        Next


        Dim Pendenza As Double
        ' Right strata are drawn deepest first. Each slab runs from x = 0 to dx, with its far top
        ' and bottom edges raised by Pendenza.
        For I = (Module1_prt.PR1_strDx_num(Sk)) - 1 To 0 Step -1
            S = ""
            ' Drawing writes back into Module1_prt: each layer's PR1_strDx_incl is reset to 0.
            ' Only drained layers (Vdr) then take the Coulomb inclination, or failing that the
            ' NAVFAC one. Undrained layers always end at 0. Anything that reads PR1_strDx_incl
            ' after this method runs sees these values.
            Module1_prt.PR1_strDx_incl(I, Sk) = 0
            If Module1_prt.PR1_strDx_Vdr(I, Sk) Then
                If Module1_prt.PR1_strDx_Vculomb(I, Sk) Then
                    Module1_prt.PR1_strDx_incl(I, Sk) = Module1_prt.PR1_strDx_Vculomb_inc(I, Sk)
                ElseIf Module1_prt.PR1_strDx_Vnavfac(I, Sk) Then
                    Module1_prt.PR1_strDx_incl(I, Sk) = Module1_prt.PR1_strDx_Vnavfac_inc(I, Sk)
                End If
                S = "(c'= " & Module1_prt.PR1_strDx_C(I, Sk).ToString & ", phi' = " & Module1_prt.PR1_strDx_Phi(I, Sk).ToString & ")"
            Else
                S = "(Su = " & Module1_prt.PR1_strDx_C(I, Sk).ToString & ")"
            End If

            ' Pendenza is the rise over dx at the layer's inclination: dx = 1000 and 10° give
            ' about 176. The far edge of each face is raised by this amount.
            Pendenza = dx * Math.Tan(Module1_prt.PR1_strDx_incl(I, Sk) * Math.PI / 180)
            If I = (Module1_prt.PR1_strDx_num(Sk)) - 1 Then 'strato più profondo + pendenza finale
                Dim z1 As Double

                ' As for the soil between the walls, but measured from the layer's own top rather
                ' than from a cut.
                If -Module1_prt.PR1_strDx_Z0(I, Sk) < Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung) Then
                    ' Example: longest wall 1200 and Z0 = -300 give z1 = 1400, a bottom at -1700.
                    ' With Z0 = -1500, z1 = 500 and the bottom is at -2000.
                    z1 = Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung) + Module1_prt.PR1_strDx_Z0(I, Sk) + 500
                Else
                    z1 = 500
                End If
                Dim PoliE, PoliEs As G3dPolilinea

                ' Both far corners, top and bottom, get +Pendenza, so the face is a parallelogram
                ' rather than a wedge.
                PoliE = New G3dPolilinea(5)
                PoliE.set_Vertice(0, P0.Traslato(0, -dy * 0.5, Module1_prt.PR1_strDx_Z0(I, Sk)))
                PoliE.set_Vertice(1, PoliE.Vertice(0).Traslato(0, 0, -z1))
                PoliE.set_Vertice(2, PoliE.Vertice(1).Traslato(+dx, 0, Pendenza))
                PoliE.set_Vertice(3, PoliE.Vertice(0).Traslato(+dx, 0, Pendenza))
                PoliE.set_Vertice(4, PoliE.Vertice(0))

                PoliEs = New G3dPolilinea(2)
                PoliEs.set_Vertice(0, PoliE.Vertice(0))
                PoliEs.set_Vertice(1, PoliE.Vertice(1))

                Dim PoliEs1 As G3dPolilinea
                PoliEs1 = New G3dPolilinea(2)
                PoliEs1.set_Vertice(0, PoliE.Vertice(3))
                PoliEs1.set_Vertice(1, PoliE.Vertice(2))

                Dim PoliE2, PoliEs2 As G3dPolilinea
                PoliE2 = New G3dPolilinea(5)
                PoliE2.set_Vertice(0, P0.Traslato(0, dy * 0.5, Module1_prt.PR1_strDx_Z0(I, Sk)))
                PoliE2.set_Vertice(1, PoliE2.Vertice(0).Traslato(0, 0, -z1))
                PoliE2.set_Vertice(2, PoliE2.Vertice(1).Traslato(+dx, 0, Pendenza))
                PoliE2.set_Vertice(3, PoliE2.Vertice(0).Traslato(+dx, 0, Pendenza))
                PoliE2.set_Vertice(4, PoliE2.Vertice(0))

                PoliEs2 = New G3dPolilinea(2)
                PoliEs2.set_Vertice(0, PoliE2.Vertice(0))
                PoliEs2.set_Vertice(1, PoliE2.Vertice(1))

                Dim PoliEs1s2 As G3dPolilinea
                PoliEs1s2 = New G3dPolilinea(2)
                PoliEs1s2.set_Vertice(0, PoliE2.Vertice(3))
                PoliEs1s2.set_Vertice(1, PoliE2.Vertice(2))
                If cb_str_tr.Checked Then
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliE, PoliE2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))

                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                Else
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliE, PoliE2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1, True))

                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1, True))
                End If
                P01 = G3d.PuntoMedio(PoliE.Vertice(0), PoliE.Vertice(1), 0.5)
                P02 = G3d.PuntoMedio(PoliE.Vertice(2), PoliE.Vertice(3), 0.5)

                S = PR1_strDx_txt(I, Sk) & System.Environment.NewLine & S
                ' Right-side labels use a White background; the centre and left labels use
                ' WhiteSmoke.
                iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.White)))
            Else
                Dim PE1 As Double


                ' Thickness down to the next layer's top; PR1_strDx_Z0 must decrease as the index
                ' grows.
                PE1 = Module1_prt.PR1_strDx_Z0(I, Sk) - Module1_prt.PR1_strDx_Z0(I + 1, Sk)

                Dim poliE, PoliEs As G3dPolilinea

                poliE = New G3dPolilinea(5)
                poliE.set_Vertice(0, P0.Traslato(0, -dy * 0.5, Module1_prt.PR1_strDx_Z0(I, Sk)))
                poliE.set_Vertice(1, poliE.Vertice(0).Traslato(0, 0, -PE1))
                poliE.set_Vertice(2, poliE.Vertice(1).Traslato(+dx, 0, Pendenza))
                poliE.set_Vertice(3, poliE.Vertice(0).Traslato(+dx, 0, Pendenza))
                poliE.set_Vertice(4, poliE.Vertice(0))

                PoliEs = New G3dPolilinea(2)
                PoliEs.set_Vertice(0, poliE.Vertice(0))
                PoliEs.set_Vertice(1, poliE.Vertice(1))

                Dim PoliEs1 As G3dPolilinea
                PoliEs1 = New G3dPolilinea(2)
                PoliEs1.set_Vertice(0, poliE.Vertice(3))
                PoliEs1.set_Vertice(1, poliE.Vertice(2))

                Dim poliE2, PoliEs2 As G3dPolilinea
                poliE2 = New G3dPolilinea(5)
                poliE2.set_Vertice(0, P0.Traslato(0, dy * 0.5, Module1_prt.PR1_strDx_Z0(I, Sk)))
                poliE2.set_Vertice(1, poliE2.Vertice(0).Traslato(0, 0, -PE1))
                poliE2.set_Vertice(2, poliE2.Vertice(1).Traslato(+dx, 0, Pendenza))
                poliE2.set_Vertice(3, poliE2.Vertice(0).Traslato(+dx, 0, Pendenza))
                poliE2.set_Vertice(4, poliE2.Vertice(0))

                PoliEs2 = New G3dPolilinea(2)
                PoliEs2.set_Vertice(0, poliE2.Vertice(0))
                PoliEs2.set_Vertice(1, poliE2.Vertice(1))

                Dim PoliEs1s2 As G3dPolilinea
                PoliEs1s2 = New G3dPolilinea(2)
                PoliEs1s2.set_Vertice(0, poliE2.Vertice(3))
                PoliEs1s2.set_Vertice(1, poliE2.Vertice(2))
                If cb_str_tr.Checked Then
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))

                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                    Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))

                Else
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1, True))

                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                    Disegno3DConvertiColore(colFald), _
                    Disegno3DConvertiColore(colFald), 1, True))
                End If

                P01 = G3d.PuntoMedio(poliE.Vertice(0), poliE.Vertice(1), 0.5)
                P02 = G3d.PuntoMedio(poliE.Vertice(2), poliE.Vertice(3), 0.5)

                S = PR1_strDx_txt(I, Sk) & System.Environment.NewLine & S
                iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.White)))
            End If


        Next

        ' Left strata are drawn only when a left wall exists, deepest first, from x =
        ' -PR2_prt_dist out to -PR2_prt_dist - dx.
        If Module1_prt.PR2_prtSx Then
            Dim i2c As Integer
            For i2c = Module1_prt.PR1_strSx_num(Sk) - 1 To 0 Step -1
                S = ""
                ' Same write-back as for the right-side strata: PR1_strSx_incl is reset to 0 and
                ' set only for drained layers, from the Coulomb inclination first, else the NAVFAC
                ' one.
                Module1_prt.PR1_strSx_incl(i2c, Sk) = 0
                If Module1_prt.PR1_strSx_Vdr(i2c, Sk) Then
                    If Module1_prt.PR1_strSx_Vculomb(i2c, Sk) Then
                        Module1_prt.PR1_strSx_incl(i2c, Sk) = Module1_prt.PR1_strSx_Vculomb_inc(i2c, Sk)
                    ElseIf Module1_prt.PR1_strSx_Vnavfac(i2c, Sk) Then
                        Module1_prt.PR1_strSx_incl(i2c, Sk) = Module1_prt.PR1_strSx_Vnavfac_inc(i2c, Sk)
                    End If
                    S = "(c'= " & Module1_prt.PR1_strSx_C(i2c, Sk).ToString & ", phi' = " & Module1_prt.PR1_strSx_Phi(i2c, Sk).ToString & ")"
                Else
                    S = "(Su = " & Module1_prt.PR1_strSx_C(i2c, Sk).ToString & ")"
                End If
                ' The same +Pendenza is applied at the far edge toward -x. A positive inclination
                ' therefore raises the left surface away from the left wall, as the right surface
                ' rises away from the right wall.
                Pendenza = dx * Math.Tan(Module1_prt.PR1_strSx_incl(i2c, Sk) * Math.PI / 180)
                If i2c = (Module1_prt.PR1_strSx_num(Sk)) - 1 Then 'strato più profondo + pendenza finale
                    ' Unlike on the right, z1 here has no branch with a fixed 500. Longest wall
                    ' 1200 and Z0 = -1500 give 500 + 300 = 800 and a bottom at -2300, where the
                    ' right side's rule would give -2000.
                    Dim z1 As Double
                    ' Example: longest wall 1200 and Z0 = -200 give z1 = 1500, a bottom at -1700,
                    ' 500 below that toe.
                    z1 = 500 + Math.Abs(Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung) + Module1_prt.PR1_strSx_Z0(i2c, Sk))
                    Dim poliE, PoliEs As G3dPolilinea

                    poliE = New G3dPolilinea(5)
                    ' Left layers start at x = -PR2_prt_dist and extend dx further toward -x, with
                    ' the slope applied in the same sense.
                    poliE.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, -dy * 0.5, Module1_prt.PR1_strSx_Z0(i2c, Sk)))
                    poliE.set_Vertice(1, poliE.Vertice(0).Traslato(0, 0, -z1))
                    poliE.set_Vertice(2, poliE.Vertice(1).Traslato(-dx, 0, Pendenza))
                    poliE.set_Vertice(3, poliE.Vertice(0).Traslato(-dx, 0, Pendenza))
                    poliE.set_Vertice(4, poliE.Vertice(0))

                    PoliEs = New G3dPolilinea(2)
                    PoliEs.set_Vertice(0, poliE.Vertice(0))
                    PoliEs.set_Vertice(1, poliE.Vertice(1))

                    Dim PoliEs1 As G3dPolilinea
                    PoliEs1 = New G3dPolilinea(2)
                    PoliEs1.set_Vertice(0, poliE.Vertice(3))
                    PoliEs1.set_Vertice(1, poliE.Vertice(2))

                    Dim poliE2, PoliEs2 As G3dPolilinea
                    poliE2 = New G3dPolilinea(5)
                    poliE2.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, dy * 0.5, Module1_prt.PR1_strSx_Z0(i2c, Sk)))
                    poliE2.set_Vertice(1, poliE2.Vertice(0).Traslato(0, 0, -z1))
                    poliE2.set_Vertice(2, poliE2.Vertice(1).Traslato(-dx, 0, Pendenza))
                    poliE2.set_Vertice(3, poliE2.Vertice(0).Traslato(-dx, 0, Pendenza))
                    poliE2.set_Vertice(4, poliE2.Vertice(0))

                    PoliEs2 = New G3dPolilinea(2)
                    PoliEs2.set_Vertice(0, poliE2.Vertice(0))
                    PoliEs2.set_Vertice(1, poliE2.Vertice(1))

                    Dim PoliEs1s2 As G3dPolilinea
                    PoliEs1s2 = New G3dPolilinea(2)
                    PoliEs1s2.set_Vertice(0, poliE2.Vertice(3))
                    PoliEs1s2.set_Vertice(1, poliE2.Vertice(2))
                    If cb_str_tr.Checked Then
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE2, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                    Else
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE2, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1, True))

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1, PoliEs1s2, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1))
                    End If
                    P01 = G3d.PuntoMedio(poliE.Vertice(0), poliE.Vertice(1), 0.5)
                    P02 = G3d.PuntoMedio(poliE.Vertice(2), poliE.Vertice(3), 0.5)

                    ' Left labels also take the layer name from PR1_strDx_txt, indexed by the left
                    ' layer index i2c.
                    S = PR1_strDx_txt(i2c, Sk) & System.Environment.NewLine & S
                    iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.WhiteSmoke)))

                Else
                    Dim PE1 As Double

                    ' The thickness rule is the same as for the right layers, so PR1_strSx_Z0 must
                    ' decrease as i2c grows.
                    PE1 = Module1_prt.PR1_strSx_Z0(i2c, Sk) - Module1_prt.PR1_strSx_Z0(i2c + 1, Sk)


                    Dim poliE, PoliEs As G3dPolilinea

                    poliE = New G3dPolilinea(5)
                    poliE.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, -dy * 0.5, Module1_prt.PR1_strSx_Z0(i2c, Sk)))
                    poliE.set_Vertice(1, poliE.Vertice(0).Traslato(0, 0, -PE1))
                    poliE.set_Vertice(2, poliE.Vertice(1).Traslato(-dx, 0, Pendenza))
                    poliE.set_Vertice(3, poliE.Vertice(0).Traslato(-dx, 0, Pendenza))
                    poliE.set_Vertice(4, poliE.Vertice(0))

                    PoliEs = New G3dPolilinea(2)
                    ' Here poliE is the -dy/2 outline and poliE1 the +dy/2 one. PoliEs takes
                    ' poliE's far edge and is later joined to PoliEs1s1, poliE1's far edge.
                    PoliEs.set_Vertice(0, poliE.Vertice(3))
                    PoliEs.set_Vertice(1, poliE.Vertice(2))

                    Dim poliEs1, poliE1 As G3dPolilinea
                    poliE1 = New G3dPolilinea(5)
                    poliE1.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, dy * 0.5, Module1_prt.PR1_strSx_Z0(i2c, Sk)))
                    poliE1.set_Vertice(1, poliE1.Vertice(0).Traslato(0, 0, -PE1))
                    poliE1.set_Vertice(2, poliE1.Vertice(1).Traslato(-dx, 0, Pendenza))
                    poliE1.set_Vertice(3, poliE1.Vertice(0).Traslato(-dx, 0, Pendenza))
                    poliE1.set_Vertice(4, poliE1.Vertice(0))

                    poliEs1 = New G3dPolilinea(2)
                    poliEs1.set_Vertice(0, poliE1.Vertice(0))
                    poliEs1.set_Vertice(1, poliE1.Vertice(1))


                    Dim PoliEs1s1 As G3dPolilinea
                    PoliEs1s1 = New G3dPolilinea(2)
                    PoliEs1s1.set_Vertice(0, poliE1.Vertice(3))
                    PoliEs1s1.set_Vertice(1, poliE1.Vertice(2))
                    If cb_str_tr.Checked Then

                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE1, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs, PoliEs1s1, _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), _
                        Disegno3DConvertiColore(Col.MoltiplicaAlpha(colFald, 0.6)), 1, True, True))
                    Else
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE, poliE1, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1, True))
                        iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs, PoliEs1s1, _
                        Disegno3DConvertiColore(colFald), _
                        Disegno3DConvertiColore(colFald), 1, True))
                    End If
                    P01 = G3d.PuntoMedio(poliE.Vertice(0), poliE.Vertice(1), 0.5)
                    P02 = G3d.PuntoMedio(poliE.Vertice(2), poliE.Vertice(3), 0.5)

                    S = PR1_strDx_txt(i2c, Sk) & System.Environment.NewLine & S
                    iele.Add(New XnaEleTesto2D(G3d.PuntoMedio(P01, P02, 0.5).Traslato(0, 0, 15), S, Alli, 0.4, Disegno3DConvertiColore(colStrBordo), Disegno3DConvertiColore(Color.WhiteSmoke)))
                End If


            Next
        End If

        '----------------------------------------------------------------------
        'falda
        '----------------------------------------------------------------------
        If cb_falda.Checked Then
            ' Water is drawn only when cb_falda is ticked and PR1_fald is set.
            If PR1_fald Then
                Dim i3f As Integer
                ' PR1_faldBloc uses the stage-0 water levels in every stage.
                If PR1_faldBloc Then
                    i3f = 0
                Else
                    i3f = stp
                End If

                Dim z2 As Double


                ' z2 fixes the common bottom at 500 beyond the longest wall length, whatever each
                ' water level is.
                z2 = 500 + Math.Abs(Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung))
                Dim poliad2, poliEs2 As G3dPolilinea

                poliad2 = New G3dPolilinea(5)
                poliad2.set_Vertice(0, P0.Traslato(0, -dy * 0.5, Module1_prt.PR1_faldDx_alt(i3f)))
                ' The face runs from the water level down to a fixed z = -z2, whatever the level:
                ' a longest wall of 1200 puts the bottom at -1700.
                poliad2.set_Vertice(1, poliad2.Vertice(0).Traslato(0, 0, -z2 - Module1_prt.PR1_faldDx_alt(i3f)))
                ' The right water block spans x = 0 to dx.
                poliad2.set_Vertice(2, poliad2.Vertice(1).Traslato(+dx, 0, 0))
                poliad2.set_Vertice(3, poliad2.Vertice(0).Traslato(+dx, 0, 0))
                poliad2.set_Vertice(4, poliad2.Vertice(0))

                poliEs2 = New G3dPolilinea(2)
                ' poliEs2 is the bottom edge at y = -dy/2, and Poliees1s2 the matching top edge.
                poliEs2.set_Vertice(0, poliad2.Vertice(1))
                poliEs2.set_Vertice(1, poliad2.Vertice(2))

                Dim Poliees1s2 As G3dPolilinea
                Poliees1s2 = New G3dPolilinea(2)
                Poliees1s2.set_Vertice(0, poliad2.Vertice(0))
                Poliees1s2.set_Vertice(1, poliad2.Vertice(3))

                Dim poliea2 As G3dPolilinea

                poliea2 = New G3dPolilinea(5)
                poliea2.set_Vertice(0, P0.Traslato(0, dy * 0.5, Module1_prt.PR1_faldDx_alt(i3f)))
                poliea2.set_Vertice(1, poliea2.Vertice(0).Traslato(0, 0, -z2 - Module1_prt.PR1_faldDx_alt(i3f)))
                poliea2.set_Vertice(2, poliea2.Vertice(1).Traslato(+dx, 0, 0))
                poliea2.set_Vertice(3, poliea2.Vertice(0).Traslato(+dx, 0, 0))
                poliea2.set_Vertice(4, poliea2.Vertice(0))

                Dim poliea2s2 As G3dPolilinea
                poliea2s2 = New G3dPolilinea(2)
                poliea2s2.set_Vertice(0, poliea2.Vertice(0))
                poliea2s2.set_Vertice(1, poliea2.Vertice(3))

                ' Only two panels are drawn: the vertical face at y = -dy/2, from its bottom edge
                ' to its top edge, and the water surface joining the top edges at ±dy/2.
                iele.Add(New XnaEleIVBPoli3dCollegateColori(poliEs2, Poliees1s2, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))
                iele.Add(New XnaEleIVBPoli3dCollegateColori(Poliees1s2, poliea2s2, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))

                P01 = G3d.PuntoMedio(poliad2.Vertice(0), poliad2.Vertice(1), 0.5)
                P02 = G3d.PuntoMedio(poliad2.Vertice(2), poliad2.Vertice(3), 0.5)

                Dim poliE1d, PoliEs1d, poliE2d As G3dPolilinea
                Dim SA2 As Double

                ' SA2 equals z2, so the central water uses the same fixed bottom.
                SA2 = 500 + Math.Abs(Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung))

                poliE1d = New G3dPolilinea(5)
                ' Central water spans x = 0 to -s102, starting at the level PR1_faldCn_alt(i3f).
                poliE1d.set_Vertice(0, P0.Traslato(0, -dy * 0.5, PR1_faldCn_alt(i3f)))
                poliE1d.set_Vertice(1, poliE1d.Vertice(0).Traslato(0, 0, -SA2 - PR1_faldCn_alt(i3f)))
                ' s102 keeps the last value set in the central strata loop: PR2_prt_dist with a
                ' left wall, otherwise dz. It stays 0 if PR1_strCn_num(Sk) is 0.
                poliE1d.set_Vertice(2, poliE1d.Vertice(1).Traslato(-s102, 0, 0))
                poliE1d.set_Vertice(3, poliE1d.Vertice(0).Traslato(-s102, 0, 0))
                poliE1d.set_Vertice(4, poliE1d.Vertice(0))

                PoliEs1d = New G3dPolilinea(2)
                PoliEs1d.set_Vertice(0, poliE1d.Vertice(1))
                PoliEs1d.set_Vertice(1, poliE1d.Vertice(2))


                poliE2d = New G3dPolilinea(2)
                poliE2d.set_Vertice(0, poliE1d.Vertice(0))
                poliE2d.set_Vertice(1, poliE1d.Vertice(3))
                Dim poliE2d1 As G3dPolilinea

                poliE2d1 = New G3dPolilinea(5)
                poliE2d1.set_Vertice(0, P0.Traslato(0, dy * 0.5, PR1_faldCn_alt(i3f)))
                poliE2d1.set_Vertice(1, poliE2d1.Vertice(0).Traslato(0, 0, -SA2 - PR1_faldCn_alt(i3f)))
                poliE2d1.set_Vertice(2, poliE2d1.Vertice(1).Traslato(-s102, 0, 0))
                poliE2d1.set_Vertice(3, poliE2d1.Vertice(0).Traslato(-s102, 0, 0))
                poliE2d1.set_Vertice(4, poliE2d1.Vertice(0))

                Dim poliE2d2 As G3dPolilinea
                poliE2d2 = New G3dPolilinea(2)
                poliE2d2.set_Vertice(0, poliE2d1.Vertice(0))
                poliE2d2.set_Vertice(1, poliE2d1.Vertice(3))


                ' As on the right, only the face at y = -dy/2 and the top surface are added.
                iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs1d, poliE2d, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))
                iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE2d, poliE2d2, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))

                P01 = G3d.PuntoMedio(poliE1d.Vertice(0), poliE1d.Vertice(1), 0.5)
                P02 = G3d.PuntoMedio(poliE1d.Vertice(2), poliE1d.Vertice(3), 0.5)

                If Module1_prt.PR2_prtSx Then
                    Dim SH1 As Double
                    ' SH1 equals z2 and SA2.
                    SH1 = 500 + Math.Abs(Math.Max(Module1_prt.PR2_prtDx_lung, Module1_prt.PR2_prtSx_lung))

                    Dim poliE3d2, PoliEs3d2 As G3dPolilinea


                    poliE3d2 = New G3dPolilinea(5)
                    ' Left water spans x = -PR2_prt_dist to -PR2_prt_dist - dx, with its bottom
                    ' fixed like the right side.
                    poliE3d2.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, -dy * 0.5, PR1_faldSx_alt(i3f)))
                    poliE3d2.set_Vertice(1, poliE3d2.Vertice(0).Traslato(0, 0, -SH1 - PR1_faldSx_alt(i3f)))
                    poliE3d2.set_Vertice(2, poliE3d2.Vertice(1).Traslato(-dx, 0, 0))
                    poliE3d2.set_Vertice(3, poliE3d2.Vertice(0).Traslato(-dx, 0, 0))
                    poliE3d2.set_Vertice(4, poliE3d2.Vertice(0))

                    PoliEs3d2 = New G3dPolilinea(2)
                    PoliEs3d2.set_Vertice(0, poliE3d2.Vertice(1))
                    PoliEs3d2.set_Vertice(1, poliE3d2.Vertice(2))


                    Dim poliE4d2 As G3dPolilinea

                    poliE4d2 = New G3dPolilinea(2)
                    poliE4d2.set_Vertice(0, poliE3d2.Vertice(0))
                    poliE4d2.set_Vertice(1, poliE3d2.Vertice(3))


                    Dim poliE5d2 As G3dPolilinea

                    poliE5d2 = New G3dPolilinea(5)
                    poliE5d2.set_Vertice(0, P0.Traslato(-Module1_prt.PR2_prt_dist, dy * 0.5, PR1_faldSx_alt(i3f)))
                    poliE5d2.set_Vertice(1, poliE5d2.Vertice(0).Traslato(0, 0, -SH1 - PR1_faldSx_alt(i3f)))
                    poliE5d2.set_Vertice(2, poliE5d2.Vertice(1).Traslato(-dx, 0, 0))
                    poliE5d2.set_Vertice(3, poliE5d2.Vertice(0).Traslato(-dx, 0, 0))
                    poliE5d2.set_Vertice(4, poliE5d2.Vertice(0))

                    Dim PoliEs6d2 As G3dPolilinea

                    PoliEs6d2 = New G3dPolilinea(2)
                    PoliEs6d2.set_Vertice(0, poliE5d2.Vertice(0))
                    PoliEs6d2.set_Vertice(1, poliE5d2.Vertice(3))


                    ' For the left water, the face at y = -dy/2 and the top surface are added, as
                    ' on the other two sides.
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(PoliEs3d2, poliE4d2, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))
                    iele.Add(New XnaEleIVBPoli3dCollegateColori(poliE4d2, PoliEs6d2, Disegno3DConvertiColore(colStr), Disegno3DConvertiColore(colStr), 1))


                    P01 = G3d.PuntoMedio(poliE3d2.Vertice(0), poliE3d2.Vertice(1), 0.5)
                    P02 = G3d.PuntoMedio(poliE3d2.Vertice(2), poliE3d2.Vertice(3), 0.5)

                End If


            End If

        End If
    End Sub

End Class
