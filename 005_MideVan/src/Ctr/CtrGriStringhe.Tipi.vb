Imports System.Collections.ObjectModel

Partial Public Class CtrGriStringhe

#Region " Enumerazioni "

    ''' <summary>
    ''' Tipo dei dati di una colonna. Più nomi indicano lo stesso tipo.
    ''' </summary>
    Public Enum TabTipoDato
        ''' <summary>Testo libero.</summary>
        Stringa = 0
        Testo = 0
        tpdTesto = 0
        ''' <summary>Numero della grandezza della colonna, scritto con le sue opzioni.</summary>
        Numero = 1
        Numerico = 1
        Number = 1
        Numero_Flottante = 1
        tpdNumero = 1
        [Double] = 1
        NumeroIS = 1
        CHN = 1
        CHD = 1
        ''' <summary>Numero tenuto come testo, così come è scritto.</summary>
        TestoNumero = 2
        testo_numero = 2
        ''' <summary>Una delle stringhe di TipoDatoElenco.</summary>
        ElencoStringhe = 3
        Elenco = 3
        StringheElenco = 3
        ''' <summary>Casella di spunta.</summary>
        Booleano = 4
        ''' <summary>Colore, scelto con un doppio click.</summary>
        Colore = 5
        ''' <summary>Cella disegnata dal chiamante (evento ISGriUserPaint).</summary>
        PittoGrafica = 6
        ''' <summary>Testo che non si modifica.</summary>
        Etichetta = 7
    End Enum

    ''' <summary>Disposizione delle colonne.</summary>
    Public Enum TabModo
        ''' <summary>Ogni colonna ha la sua larghezza.</summary>
        Normale = 0
        ''' <summary>L'ultima colonna si estende fino al bordo della griglia.</summary>
        EstesaColonna = 1
    End Enum

    ''' <summary>Modo in cui si segnala un valore rifiutato o non valido.</summary>
    Public Enum TabTipoSegnalazione
        Nessuna = 0
        ''' <summary>La cella mostra l'errore fino alla modifica valida seguente.</summary>
        Cella = 1
    End Enum

#End Region

#Region " Opzioni delle colonne "

    ''' <summary>
    ''' Limiti dei valori numerici di una colonna.
    ''' </summary>
    Public Class OpzDecimale
        Private m_dec As Integer
        Private m_min As Decimal
        Private m_max As Decimal
        Private m_inc As Decimal

        Public Sub New()
            Me.New(0, Decimal.MinValue, Decimal.MaxValue, 1D)
        End Sub

        Public Sub New(ByVal decimali As Integer, ByVal minimo As Decimal, ByVal massimo As Decimal, ByVal incremento As Decimal)
            m_dec = decimali
            m_min = minimo
            m_max = massimo
            m_inc = incremento
        End Sub

        Public Property Decimali() As Integer
            Get
                Return m_dec
            End Get
            Set(ByVal value As Integer)
                m_dec = value
            End Set
        End Property

        ''' <summary>Valore minimo ammesso.</summary>
        Public Property Minimo() As Decimal
            Get
                Return m_min
            End Get
            Set(ByVal value As Decimal)
                m_min = value
            End Set
        End Property

        ''' <summary>Valore massimo ammesso.</summary>
        Public Property Massimo() As Decimal
            Get
                Return m_max
            End Get
            Set(ByVal value As Decimal)
                m_max = value
            End Set
        End Property

        Public Property Incremento() As Decimal
            Get
                Return m_inc
            End Get
            Set(ByVal value As Decimal)
                m_inc = value
            End Set
        End Property

        ''' <summary>Vero se il valore sta tra Minimo e Massimo.</summary>
        Friend Function Ammesso(ByVal v As Double) As Boolean
            Return v >= CDbl(m_min) AndAlso v <= CDbl(m_max)
        End Function
    End Class

    ''' <summary>
    ''' Titolo e tipo dei dati di una colonna (elemento di GriTitoloColonne).
    ''' </summary>
    Public Class TabColonna
        Friend m_gri As CtrGriStringhe
        Private m_tit As String = ""
        Private m_des As String = ""
        Private m_ct As Color = SystemColors.ControlText
        Private m_cs As Color = SystemColors.Control
        Private m_lar As Integer = 70
        Private m_sol As Boolean
        Private m_sck As Boolean
        Private m_dck As Boolean
        Private m_tip As TabTipoDato = TabTipoDato.Stringa
        Private m_ele As String() = New String() {}
        Private m_gra As UMisGrandezza = UMisGrandezza.Nessuna
        Private m_iun As Integer
        Private m_opz As UMis.OpzTestoNumero = New UMis.OpzTestoNumero()
        Private m_all As DataGridViewContentAlignment
        Private m_odc As OpzDecimale = New OpzDecimale()

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Colonna con tutte le impostazioni (come la scrive il progettista delle finestre).
        ''' larghezzaBase è la larghezza di riferimento del progettista: la colonna usa larghezza.
        ''' </summary>
        Public Sub New(ByVal titolo As String, ByVal descrizione As String, ByVal colTesto As Color, ByVal colSfondo As Color, _
                       ByVal larghezza As Integer, ByVal larghezzaBase As Integer, ByVal solaLettura As Boolean, _
                       ByVal singoloClickAttivo As Boolean, ByVal doppioClickAttivo As Boolean, ByVal tipoDato As TabTipoDato, _
                       ByVal elenco As String(), ByVal grandezza As UMisGrandezza, ByVal indiceUnita As Integer, _
                       ByVal opzioniNumero As UMis.OpzTestoNumero, ByVal allineamento As Integer, ByVal opzioniDecimale As OpzDecimale)
            m_tit = titolo
            m_des = descrizione
            m_ct = colTesto
            m_cs = colSfondo
            m_lar = larghezza
            m_sol = solaLettura
            m_sck = singoloClickAttivo
            m_dck = doppioClickAttivo
            m_tip = tipoDato
            If elenco IsNot Nothing Then m_ele = elenco
            If grandezza IsNot Nothing Then m_gra = grandezza
            m_iun = indiceUnita
            If opzioniNumero IsNot Nothing Then m_opz = opzioniNumero
            m_all = CType(allineamento, DataGridViewContentAlignment)
            If opzioniDecimale IsNot Nothing Then m_odc = opzioniDecimale
        End Sub

        Private Sub Cambiata(Optional ByVal tipo As Boolean = False)
            If m_gri IsNot Nothing Then m_gri.AggiornaColonna(Me, tipo)
        End Sub

        Public Property Titolo() As String
            Get
                Return m_tit
            End Get
            Set(ByVal value As String)
                m_tit = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Descrizione, mostrata come suggerimento sul titolo.</summary>
        Public Property Descrizione() As String
            Get
                Return m_des
            End Get
            Set(ByVal value As String)
                m_des = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Colore del testo del titolo.</summary>
        Public Property ColTesto() As Color
            Get
                Return m_ct
            End Get
            Set(ByVal value As Color)
                m_ct = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Colore di sfondo del titolo.</summary>
        Public Property ColSfondo() As Color
            Get
                Return m_cs
            End Get
            Set(ByVal value As Color)
                m_cs = value
                Cambiata()
            End Set
        End Property

        Public Property Larghezza() As Integer
            Get
                Return m_lar
            End Get
            Set(ByVal value As Integer)
                m_lar = value
                Cambiata()
            End Set
        End Property

        Public Property SolaLettura() As Boolean
            Get
                Return m_sol
            End Get
            Set(ByVal value As Boolean)
                m_sol = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Se vero un click su una cella genera ISGriMouseClick.</summary>
        Public Property SingoloClickAttivo() As Boolean
            Get
                Return m_sck
            End Get
            Set(ByVal value As Boolean)
                m_sck = value
            End Set
        End Property

        ''' <summary>Se vero un doppio click su una cella genera ISGriMouseDoubleClick.</summary>
        Public Property DoppioClickAttivo() As Boolean
            Get
                Return m_dck
            End Get
            Set(ByVal value As Boolean)
                m_dck = value
            End Set
        End Property

        ''' <summary>Tipo dei dati: cambiarlo svuota le celle della colonna.</summary>
        Public Property TipoDato() As TabTipoDato
            Get
                Return m_tip
            End Get
            Set(ByVal value As TabTipoDato)
                If value = m_tip Then Exit Property
                m_tip = value
                Cambiata(True)
            End Set
        End Property

        ''' <summary>Stringhe tra cui si sceglie (TabTipoDato.ElencoStringhe).</summary>
        Public Property TipoDatoElenco() As String()
            Get
                Return m_ele
            End Get
            Set(ByVal value As String())
                m_ele = If(value, New String() {})
                Cambiata()
            End Set
        End Property

        ''' <summary>Grandezza dei numeri: ne dà l'unità mostrata nel titolo.</summary>
        Public Property TipoDatoGrandezza() As UMisGrandezza
            Get
                Return m_gra
            End Get
            Set(ByVal value As UMisGrandezza)
                m_gra = If(value, UMisGrandezza.Nessuna)
                Cambiata()
            End Set
        End Property

        ''' <summary>Indice dell'unità della grandezza in cui i numeri sono mostrati e scritti.</summary>
        Public Property TipoDatoIndiceUnita() As Integer
            Get
                Return m_iun
            End Get
            Set(ByVal value As Integer)
                m_iun = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Opzioni di scrittura dei numeri.</summary>
        Public Property TipoDatoOpzioniNumero() As UMis.OpzTestoNumero
            Get
                Return m_opz
            End Get
            Set(ByVal value As UMis.OpzTestoNumero)
                m_opz = If(value, New UMis.OpzTestoNumero())
                Cambiata()
            End Set
        End Property

        ''' <summary>Limiti dei valori numerici.</summary>
        Public Property TipoDatoOpzioniDecimale() As OpzDecimale
            Get
                Return m_odc
            End Get
            Set(ByVal value As OpzDecimale)
                m_odc = If(value, New OpzDecimale())
            End Set
        End Property

        Friend ReadOnly Property Allineamento() As DataGridViewContentAlignment
            Get
                Return m_all
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Titolo e colori di una riga (elemento di GriTitoloRighe).
    ''' </summary>
    Public Class TabRiga
        Friend m_gri As CtrGriStringhe
        Private m_tit As String = ""
        Private m_des As String = ""
        Private m_cs As Color = SystemColors.Control
        Private m_uc As Boolean
        Private m_ctc As Color = SystemColors.WindowText
        Private m_csc As Color = SystemColors.Window
        Private m_sol As Boolean
        Private m_alt As Integer

        Friend Sub New(ByVal gri As CtrGriStringhe, ByVal titolo As String)
            m_gri = gri
            m_tit = titolo
        End Sub

        Private Sub Cambiata()
            If m_gri IsNot Nothing Then m_gri.AggiornaRiga(Me)
        End Sub

        Public Property Titolo() As String
            Get
                Return m_tit
            End Get
            Set(ByVal value As String)
                m_tit = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Descrizione, mostrata come suggerimento sul titolo.</summary>
        Public Property Descrizione() As String
            Get
                Return m_des
            End Get
            Set(ByVal value As String)
                m_des = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Colore di sfondo del titolo.</summary>
        Public Property ColSfondo() As Color
            Get
                Return m_cs
            End Get
            Set(ByVal value As Color)
                m_cs = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Se vero le celle della riga usano ColTestoCelle e ColSfondoCelle.</summary>
        Public Property UsaColoriCelle() As Boolean
            Get
                Return m_uc
            End Get
            Set(ByVal value As Boolean)
                m_uc = value
                Cambiata()
            End Set
        End Property

        Public Property ColTestoCelle() As Color
            Get
                Return m_ctc
            End Get
            Set(ByVal value As Color)
                m_ctc = value
                Cambiata()
            End Set
        End Property

        Public Property ColSfondoCelle() As Color
            Get
                Return m_csc
            End Get
            Set(ByVal value As Color)
                m_csc = value
                Cambiata()
            End Set
        End Property

        Public Property SolaLettura() As Boolean
            Get
                Return m_sol
            End Get
            Set(ByVal value As Boolean)
                m_sol = value
                Cambiata()
            End Set
        End Property

        ''' <summary>Altezza della riga in pixel (0: quella predefinita).</summary>
        Public Property Altezza() As Integer
            Get
                Return m_alt
            End Get
            Set(ByVal value As Integer)
                m_alt = value
                Cambiata()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Colonne della griglia: aggiungerne o toglierne cambia la griglia.
    ''' </summary>
    Public Class TabColonne
        Inherits Collection(Of TabColonna)

        Private ReadOnly m_gri As CtrGriStringhe

        Friend Sub New(ByVal gri As CtrGriStringhe)
            m_gri = gri
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TabColonna)
            item.m_gri = m_gri
            MyBase.InsertItem(index, item)
            m_gri.ColonnaInserita(index)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).m_gri = Nothing
            MyBase.RemoveItem(index)
            m_gri.ColonnaRimossa(index)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As TabColonna)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub

        Protected Overrides Sub ClearItems()
            While Count > 0
                RemoveItem(Count - 1)
            End While
        End Sub
    End Class

#End Region

#Region " Dati degli eventi "

    ''' <summary>Riga e colonna di una cella.</summary>
    Public Class ISGriIndexEventArgs
        Inherits EventArgs

        Private ReadOnly m_rig As Integer
        Private ReadOnly m_col As Integer

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer)
            m_rig = iRig
            m_col = iCol
        End Sub

        Public ReadOnly Property IRig() As Integer
            Get
                Return m_rig
            End Get
        End Property

        Public ReadOnly Property ICol() As Integer
            Get
                Return m_col
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Valore nuovo proposto per una cella: il gestore può rifiutarlo (ConsentiModifica = False).
    ''' </summary>
    Public Class ISGriTextChangingEventArgs
        Inherits ISGriIndexEventArgs

        Private ReadOnly m_str As String
        Private ReadOnly m_num As Double
        Private ReadOnly m_ind As Integer
        Private ReadOnly m_boo As Boolean
        Private ReadOnly m_col As Color
        Private m_con As Boolean = True

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer, ByVal stringa As String, ByVal numero As Double, _
                       ByVal indice As Integer, ByVal booleano As Boolean, ByVal colore As Color)
            MyBase.New(iRig, iCol)
            m_str = stringa
            m_num = numero
            m_ind = indice
            m_boo = booleano
            m_col = colore
        End Sub

        ''' <summary>Testo scritto nella cella.</summary>
        Public ReadOnly Property ValoreStringaNuovo() As String
            Get
                Return m_str
            End Get
        End Property

        ''' <summary>Numero letto dal testo (0 se il testo non è un numero).</summary>
        Public ReadOnly Property ValoreNumeroNuovo() As Double
            Get
                Return m_num
            End Get
        End Property

        ''' <summary>Indice della stringa scelta in TipoDatoElenco (-1 se non vi è).</summary>
        Public ReadOnly Property ValoreElencoStringheNuovo() As Integer
            Get
                Return m_ind
            End Get
        End Property

        Public ReadOnly Property ValoreBooleanoNuovo() As Boolean
            Get
                Return m_boo
            End Get
        End Property

        Public ReadOnly Property ValoreColoreNuovo() As Color
            Get
                Return m_col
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

    ''' <summary>Riga e colonna della cella selezionata (-1 se nessuna).</summary>
    Public Class ISGriSelectedIndexChangedEventArgs
        Inherits ISGriIndexEventArgs

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer)
            MyBase.New(iRig, iCol)
        End Sub
    End Class

    ''' <summary>Cella su cui si è fatto click.</summary>
    Public Class ISGriMouseClickEventArgs
        Inherits ISGriIndexEventArgs

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer)
            MyBase.New(iRig, iCol)
        End Sub
    End Class

    ''' <summary>Cella su cui si è fatto doppio click.</summary>
    Public Class ISGriMouseDoubleClickEventArgs
        Inherits ISGriIndexEventArgs

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer)
            MyBase.New(iRig, iCol)
        End Sub
    End Class

    ''' <summary>Cella da disegnare (TabTipoDato.PittoGrafica).</summary>
    Public Class ISGriUserPaintEventArgs
        Inherits ISGriIndexEventArgs

        Private ReadOnly m_g As Graphics
        Private ReadOnly m_r As Rectangle

        Public Sub New(ByVal iRig As Integer, ByVal iCol As Integer, ByVal g As Graphics, ByVal r As Rectangle)
            MyBase.New(iRig, iCol)
            m_g = g
            m_r = r
        End Sub

        Public ReadOnly Property Graphics() As Graphics
            Get
                Return m_g
            End Get
        End Property

        ''' <summary>Rettangolo della cella.</summary>
        Public ReadOnly Property Rettangolo() As Rectangle
            Get
                Return m_r
            End Get
        End Property
    End Class

    ''' <summary>Dati incollati dagli appunti (righe per colonne).</summary>
    Public Class ISGriClipboardEventArgs
        Inherits EventArgs

        Private ReadOnly m_mat As String(,)

        Public Sub New(ByVal matrice As String(,))
            m_mat = matrice
        End Sub

        Public ReadOnly Property Matrice() As String(,)
            Get
                Return m_mat
            End Get
        End Property

        Public ReadOnly Property NumRig() As Integer
            Get
                Return m_mat.GetLength(0)
            End Get
        End Property

        Public ReadOnly Property NumCol() As Integer
            Get
                Return m_mat.GetLength(1)
            End Get
        End Property
    End Class

#End Region

End Class
