''' <summary>
''' Centres the shared mesh coordinates on the origin in place and computes one uniform scale factor
''' so that the mesh's largest extent becomes VIS3D_DX_30_MAXCOORDINATA. The class then builds a
''' Direct3D vertex array from the same shared triangle and line tables, multiplying each coordinate
''' by the per-axis factors given to its constructor. Because the centring rewrites the shared
''' arrays, vertices built after the routine runs are centred.
''' </summary>
Module Vis3d_dx_02_Module1
    ''' <summary>
    ''' Extent tolerance: a mesh whose largest side is not above this is treated as degenerate, so
    ''' the scale never divides by a near-zero size.
    ''' </summary>
    Const NULLOLOC_generico As Double = 0.0000001
    ''' <summary>
    ''' Target size of the longest side after scaling, so centred coordinates fall within about plus
    ''' or minus 1.25 before any further transform.
    ''' </summary>
    Public Const VIS3D_DX_30_MAXCOORDINATA As Double = 2.5
    Public Vis3d_dx_31_nrocoordinate_per_dx As Int32 = 0

    Public Const VERTICI_MARGINE_MINIMO As Int32 = 100
    Public Const VERTICI_MARGINE_MASSIMO As Int32 = 1000
    Public Const VERTICI_MARGINE_DIFFERENZA As Int32 = 10
    Public meshgen As New MS1_meshasez_cond(5, 50, -1, 5000, 2, 5000, 5000)
    Public MAXVERTICI As Int32 = 1000
    Public parprote As Int32
    Public pardebug As Int32
    Public DatiCnd As String
    Public Const NROLATTES As Int32 = 6
    Public Const NROLATGAM As Int32 = 30
    ''' <summary>
    ''' Needs at least one coordinate, since index 0 seeds the bounds. Example: X from 2 to 8, Y
    ''' from 0 to 1, Z at 0 gives centre X 5, so X becomes -3..3; maxdim 6 gives every factor 2.5/6
    ''' ≈ 0.4167.
    ''' </summary>
    Public Sub vis3d_dx_50_calcolamoltiplicatori(ByRef moltX As Double, ByRef moltY As Double, ByRef moltZ As Double)
        Dim ii As Int32
        Dim minX As Double
        Dim minY As Double
        Dim minZ As Double
        Dim maxX As Double
        Dim maxY As Double
        Dim maxZ As Double

        Dim maxdim As Double
        minX = Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(0)
        minY = Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(0)
        minZ = Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(0)
        maxX = Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(0)
        maxY = Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(0)
        maxZ = Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(0)
        For ii = 1 To Vis3d_meshatore_cond.Vis3d_mh_31_nrocor - 1
            minX = Math.Min(minX, Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(ii))
            minY = Math.Min(minY, Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(ii))
            minZ = Math.Min(minZ, Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(ii))
            maxX = Math.Max(maxX, Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(ii))
            maxY = Math.Max(maxY, Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(ii))
            maxZ = Math.Max(maxZ, Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(ii))
        Next
        ' Subtracting the midpoint leaves each extent unchanged, so the min and max found before
        ' this loop still give the correct maxdim afterwards.
        For ii = 0 To Vis3d_meshatore_cond.Vis3d_mh_31_nrocor - 1
            Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(ii) = Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(ii) - (maxX + minX) / 2
            Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(ii) = Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(ii) - (maxY + minY) / 2
            Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(ii) = Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(ii) - (maxZ + minZ) / 2
        Next

        maxdim = VarBan.VarieBanali.massimo_(maxX - minX, maxY - minY, maxZ - minZ)
        ' A single point or fully coincident points fall to factor 1, leaving coordinates
        ' unscaled.
        If (maxdim > NULLOLOC_generico) Then
            moltX = VIS3D_DX_30_MAXCOORDINATA / maxdim
            ' One factor on all axes keeps the mesh's proportions.
            moltY = moltX
            moltZ = moltX
        Else
            moltX = 1.0
            moltY = 1.0
            moltZ = 1.0
        End If
    End Sub

End Module
''' <summary>
''' Stores three per-axis multipliers and a colour; the vertex build uses only the multipliers, with
''' colours taken per triangle or line.
''' </summary>
Public Class Vis3d_dx_20_riempi_directX
    Public Xmoltipl As Single
    Public Ymoltipl As Single
    Public Zmoltipl As Single
    Public Color As System.Drawing.Color


    Public Sub New(ByVal Length As Single, ByVal Width As Single, ByVal Height As Single, ByVal CubeColor As System.Drawing.Color)

        Xmoltipl = Length
        Ymoltipl = Width
        Zmoltipl = Height
        Color = CubeColor

    End Sub

    ''' <summary>
    ''' Vertici per il vertex buffer nell'ordine in cui Vis3d_dx_10_disegna li disegna: prima i tre
    ''' vertici di ogni triangolo, poi i due di ogni linea, con le coordinate moltiplicate.
    ''' </summary>
    Public Function GetVerts() As Microsoft.DirectX.Direct3D.CustomVertex.PositionNormalColored()
        ' Example: 4 triangles and 3 lines give 12 + 6 = 18 elements (upper bound 17); with none
        ' of either the bound is -1 and the array is empty.
        Dim verts(Vis3d_meshatore_cond.Vis3d_mh_31_tri_numero * 3 + Vis3d_meshatore_cond.Vis3d_mh_31_lin_numero * 2 - 1) As Microsoft.DirectX.Direct3D.CustomVertex.PositionNormalColored
        Dim iv As Int32 = 0
        For it As Int32 = 0 To Vis3d_meshatore_cond.Vis3d_mh_31_tri_numero - 1
            For ID As Int32 = 0 To 2
                ' All three corners share the triangle's normal and colour, so each face is shaded
                ' flat.
                verts(iv) = Vertice(Vis3d_meshatore_cond.Vis3d_mh_31_tri_puncor(it, ID), Vis3d_meshatore_cond.Vis3d_mh_31_tri_vetluce(it, 0), _
                    Vis3d_meshatore_cond.Vis3d_mh_31_tri_vetluce(it, 1), Vis3d_meshatore_cond.Vis3d_mh_31_tri_vetluce(it, 2), Vis3d_meshatore_cond.Vis3d_mh_31_tri_colore(it))
                iv = iv + 1
            Next
        Next
        For il As Int32 = 0 To Vis3d_meshatore_cond.Vis3d_mh_31_lin_numero - 1
            For ID As Int32 = 0 To 1
                ' Line vertices get a zero normal.
                verts(iv) = Vertice(Vis3d_meshatore_cond.Vis3d_mh_31_lin_puncor(il, ID), 0, 0, 0, Vis3d_meshatore_cond.Vis3d_mh_31_lin_colore(il))
                iv = iv + 1
            Next
        Next
        Return verts
    End Function

    ''' <summary>
    ''' punto indexes the shared coordinate arrays; scaling is done in Double and only the result is
    ''' narrowed to Single.
    ''' </summary>
    Private Function Vertice(ByVal punto As Int32, ByVal nx As Double, ByVal ny As Double, ByVal nz As Double, ByVal colore As Int32) As Microsoft.DirectX.Direct3D.CustomVertex.PositionNormalColored
        Return New Microsoft.DirectX.Direct3D.CustomVertex.PositionNormalColored(CSng(Vis3d_meshatore_cond.Vis3d_mh_31_Xcoord(punto) * Xmoltipl), _
            CSng(Vis3d_meshatore_cond.Vis3d_mh_31_Ycoord(punto) * Ymoltipl), CSng(Vis3d_meshatore_cond.Vis3d_mh_31_Zcoord(punto) * Zmoltipl), _
            CSng(nx), CSng(ny), CSng(nz), colore)
    End Function

End Class
