Imports System.ComponentModel

''' <summary>
''' Casella di testo numerica con l'unità di misura della grandezza.
''' Il valore (NumValore) è nell'unità del programma (indice 0 delle unità della grandezza) ed è
''' mostrato e scritto nell'unità di indice NumIndiceUnita, il cui simbolo sta accanto al numero.
''' Il valore scritto dall'utente è letto quando preme Invio o lascia la casella: se è un numero
''' l'evento ISNumTextChanging lo propone al gestore, che può rifiutarlo (ConsentiModifica =
''' False); accettato, diventa NumValore, è riscritto con le opzioni di NumOpzioni e segue
''' ISNumTextChanged. Un testo che non è un numero non cambia il valore e viene segnalato come
''' indica NumSegnala.
''' </summary>
<DefaultEvent("ISNumTextChanging")> _
Public Class CtrNumero
    Inherits UserControl

    ''' <summary>
    ''' Modo in cui viene segnalato un testo che non è un numero valido. Più nomi indicano lo
    ''' stesso modo.
    ''' </summary>
    Public Enum NumTipoSegnalazione
        ''' <summary>Nessuna segnalazione: il testo torna quello del valore corrente.</summary>
        Nessuna = 0
        Neutro = 0
        Evento = 0
        ''' <summary>La casella si colora mentre il testo non è un numero.</summary>
        Colore = 1
        ErroreImmediata = 1
        TestoValore = 1
        ContornoRosso = 1
        Cella = 1
        Verifica = 1
        ValoreNonValido = 1
        TestoUnita = 1
        NumValore = 1
        Minimo = 1
        ''' <summary>Un'icona con il messaggio d'errore accanto alla casella.</summary>
        Errore = 2
        ErroreIcona = 2
        ControlErrorProvider = 2
        ErroreConNumero = 2
        RipristinaConErrore = 2
        ''' <summary>Come Colore, ma la casella vuota vale zero.</summary>
        ErrVuotoZero = 3
        SoloSePieno = 3
    End Enum

    ''' <summary>
    ''' Dati dell'evento ISNumTextChanging: il valore letto e il consenso alla modifica.
    ''' </summary>
    Public Class ISNumTextChangingEventArgs
        Inherits EventArgs

        Private ReadOnly m_nuo As Double
        Private ReadOnly m_vec As Double
        Private m_con As Boolean = True

        Public Sub New(ByVal valoreNuovo As Double, ByVal valoreVecchio As Double)
            m_nuo = valoreNuovo
            m_vec = valoreVecchio
        End Sub

        ''' <summary>Valore letto dal testo scritto.</summary>
        Public ReadOnly Property ValoreNuovo() As Double
            Get
                Return m_nuo
            End Get
        End Property

        ''' <summary>Valore prima della modifica.</summary>
        Public ReadOnly Property ValoreVecchio() As Double
            Get
                Return m_vec
            End Get
        End Property

        ''' <summary>Vero (predefinito) se il valore viene accettato; False lo rifiuta.</summary>
        Public Property ConsentiModifica() As Boolean
            Get
                Return m_con
            End Get
            Set(ByVal value As Boolean)
                m_con = value
            End Set
        End Property
    End Class

    Public Event ISNumTextChanging(ByVal sender As Object, ByVal e As ISNumTextChangingEventArgs)
    Public Event ISNumTextChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private WithEvents c_txt As TextBox
    Private c_uni As Label
    Private c_err As ErrorProvider
    Private m_val As Double
    Private m_gra As UMisGrandezza = UMisGrandezza.Nessuna
    Private m_opz As UMis.OpzTestoNumero = New UMis.OpzTestoNumero()
    Private m_iun As Integer
    Private m_seg As NumTipoSegnalazione = NumTipoSegnalazione.Nessuna
    Private m_scr As Boolean

    Public Sub New()
        c_txt = New TextBox()
        c_uni = New Label()
        c_err = New ErrorProvider()
        Me.SuspendLayout()
        c_txt.Dock = DockStyle.Fill
        c_txt.TextAlign = HorizontalAlignment.Right
        c_uni.Dock = DockStyle.Right
        c_uni.AutoSize = True
        c_uni.TextAlign = ContentAlignment.MiddleLeft
        Me.Controls.Add(c_txt)
        Me.Controls.Add(c_uni)
        Me.Size = New Size(100, 21)
        Me.ResumeLayout(False)
        Aggiorna()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then c_err.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region " Proprietà "

    ''' <summary>
    ''' Valore numerico, nell'unità del programma. Impostarlo riscrive il testo e non genera eventi.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property NumValore() As Double
        Get
            Return m_val
        End Get
        Set(ByVal value As Double)
            m_val = value
            Aggiorna()
        End Set
    End Property

    ''' <summary>Grandezza del valore: ne dà le unità di misura.</summary>
    Public Property NumGrandezza() As UMisGrandezza
        Get
            Return m_gra
        End Get
        Set(ByVal value As UMisGrandezza)
            m_gra = If(value, UMisGrandezza.Nessuna)
            Aggiorna()
        End Set
    End Property

    ''' <summary>Opzioni di scrittura del numero (arrotondamento, decimali).</summary>
    Public Property NumOpzioni() As UMis.OpzTestoNumero
        Get
            Return m_opz
        End Get
        Set(ByVal value As UMis.OpzTestoNumero)
            m_opz = If(value, New UMis.OpzTestoNumero())
            Aggiorna()
        End Set
    End Property

    ''' <summary>Indice dell'unità di misura della grandezza in cui il valore è mostrato e scritto.</summary>
    Public Property NumIndiceUnita() As Integer
        Get
            Return m_iun
        End Get
        Set(ByVal value As Integer)
            m_iun = value
            Aggiorna()
        End Set
    End Property

    ''' <summary>Modo in cui si segnala un testo che non è un numero.</summary>
    Public Property NumSegnala() As NumTipoSegnalazione
        Get
            Return m_seg
        End Get
        Set(ByVal value As NumTipoSegnalazione)
            m_seg = value
        End Set
    End Property

    ''' <summary>Se vero il valore si legge ma non si scrive.</summary>
    Public Property NumReadOnly() As Boolean
        Get
            Return c_txt.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            c_txt.ReadOnly = value
        End Set
    End Property

#End Region

#Region " Testo e valore "

    ' Riscrive il testo del valore corrente e il simbolo dell'unità.
    Private Sub Aggiorna()
        m_scr = True
        c_txt.Text = TestoValore()
        m_scr = False
        c_uni.Text = UMis.SimboloUnita(m_gra, m_iun)
        Segnala(True)
    End Sub

    ' Testo del valore corrente nell'unità mostrata.
    Private Function TestoValore() As String
        Return m_opz.Testo(UMis.Converti(m_val, m_gra.Dimensione, 0, m_iun))
    End Function

    ' Legge il testo scritto e, se è un numero accettato dal gestore, ne fa il valore.
    Private Sub Conferma()
        If c_txt.ReadOnly Then Exit Sub
        Dim v As Double
        If Not LeggiTesto(v) Then
            Segnala(False)
            If m_seg = NumTipoSegnalazione.Nessuna Then Aggiorna()
            Exit Sub
        End If
        ' Un testo non cambiato non cambia il valore, anche se il numero mostrato è arrotondato.
        If v = m_val OrElse c_txt.Text = TestoValore() Then
            Aggiorna()
            Exit Sub
        End If
        Dim e As New ISNumTextChangingEventArgs(v, m_val)
        RaiseEvent ISNumTextChanging(Me, e)
        If e.ConsentiModifica Then
            m_val = v
            Aggiorna()
            RaiseEvent ISNumTextChanged(Me, EventArgs.Empty)
        Else
            Aggiorna()
        End If
    End Sub

    Private Function LeggiTesto(ByRef v As Double) As Boolean
        If c_txt.Text.Trim().Length = 0 AndAlso m_seg = NumTipoSegnalazione.ErrVuotoZero Then
            v = 0
            Return True
        End If
        If Not CtrTesto.LeggiNumero(c_txt.Text, v) Then Return False
        v = UMis.Converti(v, m_gra.Dimensione, m_iun, 0)
        Return True
    End Function

    ' Mostra (valido False) o toglie la segnalazione di testo non valido.
    Private Sub Segnala(ByVal valido As Boolean)
        Select Case m_seg
            Case NumTipoSegnalazione.Colore, NumTipoSegnalazione.ErrVuotoZero
                c_txt.BackColor = If(valido, SystemColors.Window, Color.MistyRose)
            Case NumTipoSegnalazione.Errore
                c_err.SetError(c_uni, If(valido, "", "Il testo non è un numero valido"))
        End Select
    End Sub

    Private Sub c_txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_txt.TextChanged
        If m_scr Then Exit Sub
        Dim v As Double
        Segnala(LeggiTesto(v))
    End Sub

    Private Sub c_txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles c_txt.KeyDown
        If e.KeyCode = Keys.Enter Then
            Conferma()
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Escape Then
            Aggiorna()
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub c_txt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles c_txt.Leave
        Conferma()
    End Sub

#End Region

End Class
