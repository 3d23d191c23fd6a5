' Loads a data file named by the "fileinp" command-line value, turns its contents into triangles
' and lines, and draws them with Direct3D in the pb_visual picture box. The left mouse button
' rotates the view, the middle button pans it and the wheel zooms. Load reads the file, builds the
' mesh and creates the device and vertex buffer. After that, Timer1_Tick drives everything: it
' reloads and remeshes when the file's last-write millisecond changes, and rebuilds the device
' after a reload or resize. Then it calls Vis3d_dx_10_disegna, which combines the mouse state
' stored by the button handlers with the current cursor position. View angles are held in
' mouse-pixel units, and the conversion functions relate them to the stored alfa and beta degrees.
Option Strict On

Imports System
Imports System.IO

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D


Public Class Vis3d_dx_00_principale

    ''' <summary>
    ''' Rotation fields count mouse pixels, and disegna turns each pixel into PI/180/4 radians (a
    ''' quarter degree), so 1440 pixels of drag make one full turn; the degree conversions multiply
    ''' by the same 4.
    ''' </summary>
    Const VIS3d_DX_30_MOLTROT As Double = 4                       'moltiplicatore--> per un giro completo servono due rivoluzioni del mouse

    Dim Vis3d_dx_33_nomfil As String = ""                     'nome del file ascii comprendente il percorso
    ''' <summary>
    ''' Timer1_Tick compares only this millisecond component of LastWriteTime to decide that the
    ''' file was rewritten.
    ''' </summary>
    Dim Vis3d_dx_33_millisecfil As Integer                       'millisecondo in cui è stato creato il file ascii
    ''' <summary>
    ''' Seconds since midnight from DateAndTime.Timer, used to keep reloads at least 0.2 s apart.
    ''' </summary>
    Dim Vis3d_dx_33_tempofile As Double                          'secondi di sistema al momento della verifica della data creazione file in Timer1_Tick
    Dim Vis3d_dx_33_sonoinresize As Integer = 0                       'se sto effettuando il resize della form
    ''' <summary>
    ''' Set to 1 by a resize or a reload; the next timer tick rebuilds the device and buffer and
    ''' clears it back to 0.
    ''' </summary>
    Dim Vis3d_dx_33_devoinizilaizzare As Integer = 0                      'riinizializza directx dopo il resize 
    '
    Dim devic1 As Microsoft.DirectX.Direct3D.Device = Nothing                    'dispositivo video, uno per tutta l'applicazione
    ''' <summary>
    ''' Holds triangle vertices first and line vertices after them, in the order disegna draws them.
    ''' </summary>
    Private WithEvents vbdati As VertexBuffer = Nothing
    '
    Dim Vis3d_dx_33_rotX As Single = 0                  'angoli 
    Dim Vis3d_dx_33_rotY As Single = 0                  'angoli 
    
    ''' <summary>
    ''' Screen cursor position when the left button went down; the drag offset is measured from
    ''' here.
    ''' </summary>
    Dim Vis3d_dx_33_initX As Single = 0                                                         'posizionamento iniziale mouse movimento rotazioni
    Dim Vis3d_dx_33_initY As Single = 0

    ''' <summary>
    ''' Rotation at the start of the current drag; MouseDown copies the current rotation into it, so
    ''' each drag continues from the angle already shown.
    ''' </summary>
    Dim Vis3d_dx_33_finX As Single = 1                                                          'valore assunto da variabili rotazione dov'erano giunti
    Dim Vis3d_dx_33_finY As Single = 1
                                                                  
    ''' <summary>
    ''' Camera target point; panning moves X and Y, and Z stays 0 here.
    ''' </summary>
    Dim Vis3d_dx_33_posX As Single = 0.0                                                            'centro inquadratura
    Dim Vis3d_dx_33_posY As Single = 0.0                                                            'centro inquadratura
    Dim Vis3d_dx_33_posZ As Single = 0.0                                                            'centro inquadratura
    ''' <summary>
    ''' Cursor position when the middle button went down.
    ''' </summary>
    Dim Vis3d_dx_33_icitX As Single = 0.0
    Dim Vis3d_dx_33_icitY As Single = 0.0
    ''' <summary>
    ''' Pan offset in pixels accumulated by earlier middle-button drags, added to the current drag
    ''' before scaling.
    ''' </summary>
    Dim Vis3d_dx_33_fcnX As Single = 0.0
    Dim Vis3d_dx_33_fcnY As Single = 0.0
    ''' <summary>
    ''' Camera Z position; the wheel moves it by 0.5 per notch, and Load and fm_reset overwrite it
    ''' from the stored view distance.
    ''' </summary>
    Dim Vis3d_dx_33_distZ As Single = 5.0

    Dim Vis3d_dx_33_tastosinistrogiu As Boolean = False
    Dim Vis3d_dx_33_tastocentralegiu As Boolean = False

    ''' <summary>
    ''' Startup: without a file name, the program ends unless test mode is on, in which case it
    ''' generates sample data and saves it first. The file is then read, meshed and drawn. A return
    ''' code of 0 from any step ends the program.
    ''' </summary>
    Private Sub Vis3d_principale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ritorno As Integer = 1
        ' An empty command line switches on test mode by showing the test controls, and their
        ' visibility is checked below.
        DatiCnd = Command()

        'PROVVISORIO
        If DatiCnd = "" Then
            betatest_c.Visible = True
            bt_test.Visible = True
            End If

        'variabile da command line o debug
        Vis3d_dx_33_nomfil = VarBan.VarieBanali.estraistringadiretto_(DatiCnd, "fileinp", "", 0, 0)
        ' Outside test mode a missing name is fatal, because the timer needs a file to watch.
        If Vis3d_dx_33_nomfil = "" Then
            If betatest_c.Visible = False Then
                MsgBox("Nome file dati inesistente.", MsgBoxStyle.Critical, "VISUALIZZATORE 3D")
                End
            Else
                '**** CARICAMENTO PROVVISORIO PER DEBUG PRELEVA DA FILE TMP DEBUG****************
                genera_provvisorio_per_debug(ritorno)
                Vis3d_dx_33_nomfil = "test_vis3d.tmp"
                vis3d_db_50_salvadatabase(Vis3d_dx_33_nomfil, ritorno, 1)
                If ritorno = 0 Then
                    End
                    End If
                End If
            End If

        'legge il file ascii e memorizza tempo di scrittura - carica i dati
        vis3d_db_50_leggidatabase(Vis3d_dx_33_nomfil, ritorno, 1)
        If ritorno = 0 Then
            End
        Else
            'messa in memoria della data ultima
            Dim FileInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(Vis3d_dx_33_nomfil)
            ' Baseline millisecond for Timer1_Tick's change check.
            Vis3d_dx_33_millisecfil = FileInfo.LastWriteTime.Millisecond

            Me.Text = "VISTA 3D - " & Vis3d_dx_33_nomfil

            'lancio trasformazione in triangoli e linee
            vis3d_mh_50_mesha(ritorno)
            If ritorno = 0 Then
                End
                End If

            Vis3d_dx_10_InitializeD3D()

            'memorizza tempo. successivamente verifica se il file è cambiato
            'se è cambiato di +0,2sec ricarica tutto
            Vis3d_dx_33_tempofile = Microsoft.VisualBasic.DateAndTime.Timer
            End If
    End Sub

    ''' <summary>
    ''' Builds the device and vertex buffer. primavolta=1, passed only from Load, also resets the
    ''' view from the stored alfa, beta and distance; the timer passes 0 to keep the user's current
    ''' view.
    ''' </summary>
    Private Sub Vis3d_dx_10_InitializeD3D(Optional ByVal primavolta As Integer = 1)
        Dim ritorno As Integer = 1
        Dim dimens As Integer
        '
        Dim D3dpp As PresentParameters
        Dim mymaterial As Microsoft.DirectX.Direct3D.Material
        '
        D3dpp = New PresentParameters
        If primavolta = 1 Then
            Vis3d_dx_33_rotX = Vis3d_dx_10_dol3d_rotazione_dx_da_beta_(vis3d_db_31_visual_beta)
            Vis3d_dx_33_rotY = Vis3d_dx_10_dol3d_rotazione_dx_da_alfa_(vis3d_db_31_visual_alfa)
            Vis3d_dx_33_distZ = CSng(vis3d_db_31_visual_dist)
            End If
        '
        'dimensiono la variabile delle coordinate triangoli movimento e allocazione video
        dimens = vis3d_mh_31_tri_numero * 3 + vis3d_mh_31_lin_numero * 2
        If Vis3d_dx_31_nrocoordinate_per_dx < dimens + 100 Then
            Vis3d_dx_31_nrocoordinate_per_dx = dimens + 1000
            End If
        'direct x
        D3dpp.Windowed = True
        ' Copy keeps the back buffer contents after Present.
        D3dpp.SwapEffect = SwapEffect.Copy 'Always'Discard
        ' A 16-bit depth buffer is needed by the ZBuffer clear and depth testing in disegna.
        D3dpp.EnableAutoDepthStencil = True
        D3dpp.AutoDepthStencilFormat = DepthFormat.D16
        '
        ' A rebuild after a resize or reload first releases the buffer and device it replaces.
        If Not (vbdati Is Nothing) Then vbdati.Dispose()
        If Not (devic1 Is Nothing) Then devic1.Dispose()
        ' Adapter 0 with hardware vertex processing, rendering into pb_visual.
        devic1 = New Device(0, DeviceType.Hardware, pb_visual, CreateFlags.HardwareVertexProcessing, D3dpp)
        '
        'creazione materiale prova test visual
        mymaterial = New Microsoft.DirectX.Direct3D.Material
        mymaterial.Diffuse = Color.Beige
        mymaterial.Ambient = Color.Beige
        '
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        'vertex buffer
        vbdati = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), _
            Vis3d_dx_31_nrocoordinate_per_dx, _
            devic1, _
            Usage.None, _
            CustomVertex.PositionColored.Format, _
            Pool.Default)
        '
        'memorizzazione vertex buffer
        Dim mx, my_, mz As Double
        ' The three multipliers are computed by the module and passed into the vertex filler.
        Call Vis3d_dx_02_Module1.vis3d_dx_50_calcolamoltiplicatori(mx, my_, mz)
        ' The filler's vertex array is written from offset 0, triangles first.
        vbdati.SetData(New Vis3d_dx_20_riempi_directX(CSng(mx), CSng(my_), CSng(mz), Color.SkyBlue).GetVerts, 0, LockFlags.None)
    End Sub


    ''' <summary>
    ''' Builds a fixed sample model: three closed sections of 5, 4 and 4 points, matching the counts
    ''' array, plus one extrusion along X from 0 to 200. Unfilled array slots stay zero and are not
    ''' counted.
    ''' </summary>
    Public Sub genera_provvisorio_per_debug(ByRef ritorno As Integer)
        'pulizia memoria
        Call vis3d_db_50_reset(30, 45, 5, "non_definito")
        ' Cleared after the reset so no internal section lines carry over.
        vis3d_mh_32_lineinternesezione = 0

        'dimens
        Dim x(2, 5) As Double
        Dim y(2, 5) As Double
        Dim z(2, 5) As Double

        'sezione 1
        x(0, 0) = -20
        y(0, 0) = -20
        z(0, 0) = 0

        x(0, 1) = -20
        y(0, 1) = 40
        z(0, 1) = 20

        x(0, 2) = 20
        y(0, 2) = 40
        z(0, 2) = 0

        x(0, 3) = 20
        y(0, 3) = -20
        z(0, 3) = 0

        x(0, 4) = 0
        y(0, 4) = -30
        z(0, 4) = 0

        'sezione 2
        x(1, 0) = -10
        y(1, 0) = 0
        z(1, 0) = -10

        x(1, 1) = 0
        y(1, 1) = -10
        z(1, 1) = -10

        x(1, 2) = 10
        y(1, 2) = 0
        z(1, 2) = -10

        x(1, 3) = 0
        y(1, 3) = 10
        z(1, 3) = -10

        'sezione 3
        x(2, 0) = -10
        y(2, 0) = 25
        z(2, 0) = 0

        x(2, 1) = 0
        y(2, 1) = 15
        z(2, 1) = 0

        x(2, 2) = 10
        y(2, 2) = 25
        z(2, 2) = 0

        x(2, 3) = 0
        y(2, 3) = 45
        z(2, 3) = 0

        'inserimento sezione
        Call vis3d_db_50_sezione_inserisci_generica_completa(0, 3, New Integer() {5, 4, 4}, x, y, z, -1, 1, "non_presente")

        'inserimento estruso
        Call vis3d_db_50_estruso_inserisci(0, 0, _
                                           New Double() {0, 0, 0}, New Double() {200, 0, 0}, _
                                           Color.Red.ToArgb, "pippo", _
                                           ritorno, -1, _
                                           Color.Blue.ToArgb, _
                                           Color.Yellow.ToArgb, 0, 0, 0, 0, 1, _
                                           New Double() {100, 0, -30})


    End Sub

    'movimento a video della camera
    Public Sub Vis3d_dx_10_disegna()
        ' Draws one frame; it is called from every timer tick, so rotation and panning follow the
        ' cursor without MouseMove.
        Dim Cicl_1, Cicl_2, puntoi, inizio As Integer
        Dim ritorno As Integer
        '
        Dim rotmouse As Double

        'gestione dell'angolo di rotazione mouse
        If Vis3d_dx_33_tastosinistrogiu = True Then
            'gestione rotazione
            Vis3d_dx_33_rotX = -(Vis3d_dx_33_initX - MousePosition.X) + Vis3d_dx_33_finX
            ' Drag offset plus starting angle: starting at finX=100 and moving 40 pixels right
            ' gives rotX=140.
            Vis3d_dx_33_rotY = -(Vis3d_dx_33_initY - MousePosition.Y) + Vis3d_dx_33_finY
        ElseIf Vis3d_dx_33_tastocentralegiu = True Then
            'gestione spostamento
            Vis3d_dx_33_posX = CSng((Vis3d_dx_33_icitX - MousePosition.X + Vis3d_dx_33_fcnX) / 125.0)
            Vis3d_dx_33_posY = CSng((Vis3d_dx_33_icitY - MousePosition.Y + Vis3d_dx_33_fcnY) / 125.0)

            End If

        'setup della camera
        Call SetupCamera(Vis3d_dx_33_posX, Vis3d_dx_33_posY, Vis3d_dx_33_posZ, Vis3d_dx_33_distZ)

        With devic1

            'cancella buffer z e disegno
            .Clear(ClearFlags.Target Or ClearFlags.ZBuffer, Color.Transparent, 1, 0)

            '***********************************
            'DISEGNO
            .BeginScene()
            .VertexFormat = CustomVertex.PositionNormalColored.Format
            '
            .SetStreamSource(0, vbdati, 0) 'riempe vertex buffer

            'rotazione della figura
            'messo/ controllo angolo (6,283185307179586 =  radianti per un giro)
            rotmouse = Math.PI / 180 / VIS3d_DX_30_MOLTROT 'angolo sensibilta' mouse
            ' Wraps each angle back within one turn so the pixel values stay bounded during long
            ' drags.
            Vis3d_dx_10_rot_limiti(Vis3d_dx_33_rotX, rotmouse)
            Vis3d_dx_10_rot_limiti(Vis3d_dx_33_rotY, rotmouse)
            rotmouse = Math.PI / 180 / VIS3d_DX_30_MOLTROT 'angolo sensibilta' mouse
            ' rotY becomes the pitch and rotX the roll, both negated; rotX=360 pixels gives a roll
            ' of -360*PI/720 = -PI/2.
            .Transform.World = Matrix.RotationYawPitchRoll(0, CSng(-Vis3d_dx_33_rotY * rotmouse), CSng(-Vis3d_dx_33_rotX * rotmouse))

            'disegno figura
            'traingles
            inizio = 0
            For Cicl_1 = 0 To vis3d_mh_31_tri_numero - 1
                puntoi = Cicl_1 * 3 + inizio
                .DrawPrimitives(PrimitiveType.TriangleList, puntoi, 1)
            Next
            inizio = puntoi + 3
            For Cicl_2 = 0 To vis3d_mh_31_lin_numero - 1
                puntoi = Cicl_2 * 2 + inizio
                .DrawPrimitives(PrimitiveType.LineList, puntoi, 1)
            Next
            '
            .EndScene()
            .Present()
            End With

        '
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' molt is radians per pixel unit. One full turn is removed or added when the angle passes ±2π;
    ''' e.g. with molt=PI/720, 1500 becomes 60.
    ''' </summary>
    Public Sub Vis3d_dx_10_rot_limiti(ByRef rotmouse As Single, ByVal molt As Double)
        If rotmouse * molt > Math.PI * 2 Then
            rotmouse = CSng(rotmouse - Math.PI * 2 / molt)
        ElseIf rotmouse * molt < -Math.PI * 2 Then
            rotmouse = CSng(rotmouse + Math.PI * 2 / molt)
            End If
    End Sub

    'ROTAZIONE ALFA = RX
    Public Function Vis3d_dx_10_dol3d_rotazione_alfa_da_dx_() As Double
        ' Converts to degrees and adds 90, so rotY=0 means alfa 90; the inverse below subtracts 90
        ' and multiplies by 4.
        Return Vis3d_dx_33_rotY / VIS3d_DX_30_MOLTROT + 180 / 2
    End Function

    Public Function Vis3d_dx_10_dol3d_rotazione_dx_da_alfa_(ByVal alfa As Double) As Single
        Return CSng(VIS3d_DX_30_MOLTROT * (alfa - 180 / 2))
    End Function

    'ROTAZIONE BETA = RY
    Public Function Vis3d_dx_10_dol3d_rotazione_beta_da_dx_() As Double
        ' Beta is the negated roll in degrees; beta 30 gives rotX -120 through the inverse.
        Return -Vis3d_dx_33_rotX / VIS3d_DX_30_MOLTROT
    End Function

    Public Function Vis3d_dx_10_dol3d_rotazione_dx_da_beta_(ByVal beta As Double) As Single
        Return CSng(-beta * VIS3d_DX_30_MOLTROT)
    End Function

    ''' <summary>
    ''' Sets a 45-degree perspective with near plane 1 and far plane 100, so geometry farther than
    ''' 100 units from the camera is clipped. The eye sits on the Z axis at camPos_Z looking at the
    ''' target, and the up vector (0,-1,0) flips screen Y.
    ''' </summary>
    Private Sub SetupCamera(ByVal camTar_X As Single, ByVal camTar_Y As Single, ByVal camTar_Z As Single, ByVal camPos_Z As Single)
        With devic1

            .Transform.Projection = Matrix.PerspectiveFovLH(System.Math.PI / 4, _
               CSng(pb_visual.Width / pb_visual.Height), 1.0F, 100.0F)

            .Transform.View = Matrix.LookAtLH(New Vector3(0.0F, 0.0F, camPos_Z), _
                                        New Vector3(camTar_X, camTar_Y, camTar_Z), _
                                        New Vector3(0, -1, 0))

            'luce posizionata non direzionale
            .RenderState.Lighting = True
            ' Two point lights at z=+10 and z=-10 light both faces; attenuation is 0.8 + 0.02
            ' times distance.
            .Lights(0).Type = LightType.Point
            .Lights(0).Position = New Vector3(0, 0, 10)
            .Lights(0).Ambient = Color.White
            .Lights(0).Attenuation0 = 0.8
            .Lights(0).Attenuation1 = 0.02
            .Lights(0).Range = 10000
            .Lights(0).Enabled = True
            '
            'luce posizionata non direzionale
            .Lights(1).Type = LightType.Point
            .Lights(1).Position = New Vector3(0, 0, -10)
            .Lights(1).Ambient = Color.White
            .Lights(1).Attenuation0 = 0.8
            .Lights(1).Attenuation1 = 0.02
            .Lights(1).Range = 10000
            .Lights(1).Enabled = True
            '
            End With

    End Sub


    'mouse
    Private Sub pb_visual_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_visual.MouseDown
        ' Screen coordinates from MousePosition are stored because disegna compares against
        ' MousePosition too; any other button opens the context menu at the click point.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'rotazione
            Vis3d_dx_33_tastosinistrogiu = True
            Vis3d_dx_33_initX = MousePosition.X
            Vis3d_dx_33_initY = MousePosition.Y
            Vis3d_dx_33_finX = Vis3d_dx_33_rotX
            Vis3d_dx_33_finY = Vis3d_dx_33_rotY
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            'spostamento
            Vis3d_dx_33_tastocentralegiu = True
            Vis3d_dx_33_icitX = MousePosition.X
            Vis3d_dx_33_icitY = MousePosition.Y
        Else
            cmStrip.Show(Me, e.X, e.Y)
            End If

    End Sub

    ''' <summary>
    ''' No work here; disegna reads the cursor on each timer tick.
    ''' </summary>
    Private Sub pb_visual_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_visual.MouseMove

    End Sub

    ''' <summary>
    ''' Ends a drag. The pan offset accumulates so the next middle drag continues from it; the
    ''' left-button values are replaced from the current rotation at the next press.
    ''' </summary>
    Private Sub pb_visual_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_visual.MouseUp
        If Vis3d_dx_33_tastosinistrogiu = True Then
            Vis3d_dx_33_tastosinistrogiu = False
            Vis3d_dx_33_finX = Vis3d_dx_33_finX + (Vis3d_dx_33_initX - MousePosition.X)
            Vis3d_dx_33_finY = Vis3d_dx_33_finY + (Vis3d_dx_33_initY - MousePosition.Y)
            End If
        If Vis3d_dx_33_tastocentralegiu = True Then
            'spostamento
            Vis3d_dx_33_tastocentralegiu = False
            Vis3d_dx_33_fcnX = Vis3d_dx_33_fcnX + (Vis3d_dx_33_icitX - MousePosition.X)
            Vis3d_dx_33_fcnY = Vis3d_dx_33_fcnY + (Vis3d_dx_33_icitY - MousePosition.Y)
            End If

    End Sub

    ''' <summary>
    ''' Scrolling forward lowers distZ by 0.5 and scrolling back raises it by 0.5, with no limit on
    ''' either side.
    ''' </summary>
    Private Sub Vis3d_principale_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.Delta > 0 Then
            Vis3d_dx_33_distZ = CSng(Vis3d_dx_33_distZ - 0.5)
        Else
            Vis3d_dx_33_distZ = CSng(Vis3d_dx_33_distZ + 0.5)
            End If
    End Sub

    'PROVVVISORIO

    Private Sub bt_test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_test.Click
        Dim rito As Integer
        ' Saves the current data to a fixed path, for test mode.
        vis3d_db_50_salvadatabase("e:\vis3d15\temp\na101_vis3d.tmp", rito, 1)

    End Sub

    'mouse move and resize

    Private Sub Vis3d_dx_00_principale_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        'fase del resize
        Vis3d_dx_33_sonoinresize = 1
    End Sub

    ''' <summary>
    ''' A drag-resize triggers a single rebuild when it ends, not one per size step.
    ''' </summary>
    Private Sub Vis3d_dx_00_principale_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        'fine della fase di resize
        Vis3d_dx_33_devoinizilaizzare = 1
        Vis3d_dx_33_sonoinresize = 0
    End Sub

    ''' <summary>
    ''' Size changes outside a drag, such as maximize or restore, request the rebuild at once.
    ''' </summary>
    Private Sub Vis3d_dx_00_principale_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        'riinizializza al resize
        If Vis3d_dx_33_sonoinresize = 0 Then
            'caso di nomnal win
            Vis3d_dx_33_devoinizilaizzare = 1
            End If
    End Sub

    ''' <summary>
    ''' Every tick checks the file, reloads and remeshes it when changed, rebuilds Direct3D if
    ''' flagged, then draws.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ritorno As Integer
        Const tempoverifica As Double = 0.2 'ogni 200 millisecondi verifica se il file è diverso
        '
        Dim FileInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(Vis3d_dx_33_nomfil)
        '
        If Vis3d_dx_33_nomfil <> "" Then
            ' A different millisecond counts as a change, but a reload waits until 0.2 s have
            ' passed since the last one.
            If Vis3d_dx_33_millisecfil <> FileInfo.LastWriteTime.Millisecond = True Then
                    If Microsoft.VisualBasic.DateAndTime.Timer > Vis3d_dx_33_tempofile + tempoverifica Then
                    'ricalcola geometria
                    Vis3d_dx_33_tempofile = Microsoft.VisualBasic.DateAndTime.Timer
                    vis3d_db_50_leggidatabase(Vis3d_dx_33_nomfil, ritorno, 0)
                    ' On a failed read the old geometry is redrawn and the millisecond is left
                    ' unchanged, so the read is retried on a later tick.
                    If ritorno = 0 Then
                        'caso di file non trovato
                        Vis3d_dx_10_disegna()
                        Exit Sub
                        End If
                    'riassegna millisecondo di creazione file
                    Vis3d_dx_33_millisecfil = FileInfo.LastWriteTime.Millisecond
                    'riconstruisce la mesh con geotest
                    vis3d_mh_50_mesha(ritorno)
                    If ritorno = 0 Then
                        End
                        End If
                    'provoca rinizializzazione d3d
                    Vis3d_dx_33_devoinizilaizzare = 1
                    End If
                End If
            End If

        'riinizializzo directx per cambiamento memorie eccetera
        If Vis3d_dx_33_devoinizilaizzare = 1 Then
            ' 0 keeps the current rotation, pan and zoom across the rebuild.
            Vis3d_dx_10_InitializeD3D(0)
            Vis3d_dx_33_devoinizilaizzare = 0
            End If

        'call from timer
        Vis3d_dx_10_disegna()
    End Sub

    Private Sub tsb_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_reset.Click
        Call fm_reset()
    End Sub

    Private Sub cms_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_reset.Click
        Call fm_reset()
    End Sub

    ''' <summary>
    ''' Restores rotation and distance from the stored alfa, beta and distance; the pan offset is
    ''' kept. Both the toolbar button and the context menu call it.
    ''' </summary>
    Public Sub fm_reset()
        Vis3d_dx_33_rotX = Vis3d_dx_10_dol3d_rotazione_dx_da_beta_(vis3d_db_31_visual_beta)
        Vis3d_dx_33_rotY = Vis3d_dx_10_dol3d_rotazione_dx_da_alfa_(vis3d_db_31_visual_alfa)
        Vis3d_dx_33_distZ = CSng(vis3d_db_31_visual_dist)
    End Sub

End Class
