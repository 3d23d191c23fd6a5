' Holds a stratigraphy object (CtlStratigrafia) and a usage mode, and keeps the control's display
' and its web report in step with them. The constructor, the CtlDati setter and CtlAggiorna follow
' one order: raise m_eventoff, refresh the controls, lower the flag, redraw with CtrDisegna, then
' rebuild the report with CtrCreaRelazioneWebCtr. A mode change runs only CtrAggiorna and then
' focuses c_cad, without redrawing. CreaRelazioneStratigrafia turns the same data into a report
' table and can first render the drawing as a JPEG picture.
Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        m_eventoff = True

        Me.InitializeComponent()

        ' Starts in Modifica, the default that ResetCtlModalita and ShouldSerializeCtlModalita
        ' assume, with no data attached.
        m_mut = CtrCtlStratigrafia.Modalita.Modifica
        m_str = Nothing

        Call Me.CtrImposta()

        m_eventoff = False

        Call Me.CtrDisegna(True)

        Call Me.CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Dato da controllare.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property CtlDati() As CtlStratigrafia
        Get
            Return Me.m_str
        End Get
        Set(ByVal value As CtlStratigrafia)
            ' Assigning the same object again still runs the full refresh, unlike CtlModalita,
            ' which ignores an unchanged value.
            m_str = value

            m_eventoff = True

            Call Me.CtrAggiorna()

            Call Me.CtrAggiornaStrato()

            m_eventoff = False

            Call Me.CtrDisegna(True)

            Call Me.CtrCreaRelazioneWebCtr()

        End Set
    End Property


    <System.ComponentModel.Category("MideVan")> _
    <System.ComponentModel.Description("Stabilisce la modalità di utilizzo del pannello.")> _
    Public Property CtlModalita() As CtrCtlStratigrafia.Modalita
        Get
            Return Me.m_mut
        End Get
        Set(ByVal value As CtrCtlStratigrafia.Modalita)

            ' Setting the current mode again does nothing; otherwise CtrAggiornaStrato and
            ' CtrDisegna are not called.
            If Me.m_mut <> value Then
                Me.m_mut = value

                m_eventoff = True

                Call Me.CtrAggiorna()

                m_eventoff = False

                Call Me.c_cad.Focus()

            End If

        End Set
    End Property

    Friend Sub ResetCtlModalita()
        Me.CtlModalita = CtrCtlStratigrafia.Modalita.Modifica
    End Sub

    ''' <summary>
    ''' Follows the designer's ShouldSerialize/Reset pattern: the mode is persisted only when it
    ''' differs from Modifica, and Reset restores Modifica.
    ''' </summary>
    Friend Function ShouldSerializeCtlModalita() As Boolean
        Return (Me.m_mut <> CtrCtlStratigrafia.Modalita.Modifica)
    End Function


    Public Sub CtlAggiorna()
        m_eventoff = True

        Call Me.CtrAggiorna()

        Call Me.CtrAggiornaStrato()

        m_eventoff = False

        Call Me.CtrDisegna(True)

        Call Me.CtrCreaRelazioneWebCtr()

    End Sub

    Public Function CreaRelazioneStratigrafia(ByVal img As Boolean) As RelRelazione
        ' With no data, the result is an empty report rather than an error.
        If Me.m_str Is Nothing Then Return New RelRelazione

        Dim R As RelRelazione = New RelRelazione
        Dim SE As RelETabella
        Dim Rg As RelTabRiga
        Dim C As RelTabCella

        If img Then
            Dim D As CadDisegno = New CadDisegno
            D.SvuotaTutto(False)
            Me.DisegnaStratigrafia(CType(D, ICadDisegno))

            ' The drawing is saved as a JPEG in a new temporary file, and its path is passed to
            ' RelEImmagine together with R.
            Dim nf As String = System.IO.Path.GetTempFileName()


            Using Bmp As Image = MideVan.Cad.ImmagineBitmap(D, 800)
                Bmp.Save(nf, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using

            Dim Im As RelEImmagine = New RelEImmagine(nf, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 15, 15, R)


        End If

        SE = New RelETabella(R)
        Rg = New RelTabRiga(SE)
        C = New RelTabCella(Rg)
        C.StileCrea()
        C.Stile.SfoColore = Drawing.Color.LightGray
        C.IntervalloColonne = 2
        ' For example, a count of 0 or less gives "nessuno strato", 1 gives "un solo strato", and
        ' 3 gives "Name - 3 strati".
        Select Case Me.m_str.StrNumero
            Case Is <= 0
                C.Inserisci(String.Format("{0} - nessuno strato", Me.m_str.Nome))
            Case 1
                C.Inserisci(String.Format("{0} - un solo strato", Me.m_str.Nome))
            Case Else
                C.Inserisci(String.Format("{0} - {1} strati", Me.m_str.Nome, Me.m_str.StrNumero))
        End Select

        Dim st1, st2 As Double

        For I As Integer = 0 To Me.m_str.StrNumero - 1

            Rg = New RelTabRiga(SE)
            C = New RelTabCella(Rg)
            C.StileCrea()
            C.Stile.SfoColore = Drawing.Color.LightGray

            ' The two levels come back by reference and are divided by 100 for the [m] label, so
            ' 250 and 400 print as 2.5 and 4 in the current culture's format.
            Call Me.m_str.QuoteStrato(I, st1, st2)

            C.Inserisci(String.Format("n.{0}, da {1} a {2} [m]", I + 1, st1 / 100, st2 / 100))
            C = New RelTabCella(Rg)
            C.Inserisci(Me.m_str.Item(I).Nome)

            If Not String.IsNullOrEmpty(Me.m_str.Item(I).Descrizione) Then
                C.Inserisci(": ")
                C.Inserisci(Me.m_str.Item(I).Descrizione)
            End If

            ' Each layer adds a second row with one cell holding the TestoDatiStrato text, with
            ' IntervalloColonne set to 2 as in the header.
            Rg = New RelTabRiga(SE)
            C = New RelTabCella(Rg)
            C.IntervalloColonne = 2
            C.Inserisci(Me.TestoDatiStrato(I, False))
        Next


        Return R

    End Function


End Class
