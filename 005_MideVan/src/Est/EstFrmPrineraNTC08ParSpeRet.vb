''' <summary>
''' Parametri spettrali ag, F0 e Tc* del sito dal reticolo di riferimento delle NTC 2008
''' (Allegati A e B del D.M. 14/01/2008): dalla tabella del reticolo (file di testo con, per ogni
''' nodo, ID, longitudine, latitudine e, per i nove periodi di ritorno 30, 50, 72, 101, 140, 201,
''' 475, 975 e 2475 anni, ag [g/10], F0 e Tc* [s]) si prendono i quattro nodi più vicini al sito e
''' se ne fa la media pesata con l'inverso della distanza; fra due periodi di ritorno della
''' tabella si interpola in scala logaritmica. Il periodo di ritorno dello stato limite di
''' salvaguardia della vita (SLV, PVR = 10%) è TR = -VR / ln(1 - PVR), con VR = VN·CU (almeno 35
''' anni). Dopo Conferma (DialogResult OK) SpeSLUDati contiene ag [m/s²], F0 e Tc* per lo SLV e
''' SpeErroreCalcolo dice se il calcolo non è riuscito.
''' </summary>
Public Class EstFrmPrineraNTC08ParSpeRet
    Inherits System.Windows.Forms.Form

    ''' <summary>Parametri spettrali per uno stato limite.</summary>
    Public Class DatiSpettro
        ''' <summary>Periodo di ritorno [anni].</summary>
        Public Tr As Double
        ''' <summary>Accelerazione orizzontale massima su suolo rigido [m/s²].</summary>
        Public Ag As Double
        Public F0 As Double
        ''' <summary>Periodo di inizio del tratto a velocità costante [s].</summary>
        Public TcStar As Double
    End Class

    Private Shared ReadOnly TR_TABELLA As Double() = {30, 50, 72, 101, 140, 201, 475, 975, 2475}
    Private Shared ReadOnly CU_CLASSE As Double() = {0.7, 1.0, 1.5, 2.0}
    Private Const PVR_SLV As Double = 0.1

    Private m_slu As New DatiSpettro
    Private m_errore As Boolean = True

    Private WithEvents txt_file As TextBox
    Private WithEvents btn_file As Button
    Private WithEvents num_lon As NumericUpDown
    Private WithEvents num_lat As NumericUpDown
    Private WithEvents num_vn As NumericUpDown
    Private WithEvents cmb_cu As ComboBox
    Private WithEvents btn_calcola As Button
    Private WithEvents btn_conf As Button
    Private WithEvents btn_annulla As Button
    Private lb_ris As Label

    Public Sub New()
        Me.SuspendLayout()
        Dim y As Integer = 12
        AggiungiEtichetta("File del reticolo (tabella parametri spettrali):", 12, y)
        txt_file = New TextBox With {.Location = New Point(12, y + 18), .Size = New Size(330, 20)}
        btn_file = New Button With {.Text = "...", .Location = New Point(348, y + 17), .Size = New Size(30, 22)}
        y += 50
        AggiungiEtichetta("Longitudine [°]:", 12, y + 2)
        num_lon = NuovoNumero(6, 19, 12.4964, 180, y)
        y += 26
        AggiungiEtichetta("Latitudine [°]:", 12, y + 2)
        num_lat = NuovoNumero(35, 48, 41.9028, 180, y)
        y += 26
        AggiungiEtichetta("Vita nominale VN [anni]:", 12, y + 2)
        num_vn = NuovoNumero(10, 200, 50, 180, y)
        num_vn.DecimalPlaces = 0
        y += 26
        AggiungiEtichetta("Classe d'uso:", 12, y + 2)
        cmb_cu = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(180, y), .Size = New Size(120, 21)}
        cmb_cu.Items.AddRange(New Object() {"I (CU = 0.7)", "II (CU = 1.0)", "III (CU = 1.5)", "IV (CU = 2.0)"})
        cmb_cu.SelectedIndex = 1
        y += 32
        btn_calcola = New Button With {.Text = "Calcola", .Location = New Point(12, y), .Size = New Size(85, 25)}
        lb_ris = New Label With {.Location = New Point(12, y + 32), .Size = New Size(366, 60), .BorderStyle = BorderStyle.Fixed3D}
        y += 100
        btn_conf = New Button With {.Text = "Conferma", .Location = New Point(202, y), .Size = New Size(85, 29), .Enabled = False}
        btn_annulla = New Button With {.Text = "Annulla", .Location = New Point(293, y), .Size = New Size(85, 29), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {txt_file, btn_file, num_lon, num_lat, num_vn, cmb_cu, btn_calcola, lb_ris, btn_conf, btn_annulla})
        Me.AcceptButton = btn_conf
        Me.CancelButton = btn_annulla
        Me.ClientSize = New Size(390, y + 41)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Parametri spettrali NTC 2008 dal reticolo di riferimento"
        Me.ResumeLayout(False)
    End Sub

    Private Sub AggiungiEtichetta(ByVal t As String, ByVal x As Integer, ByVal y As Integer)
        Me.Controls.Add(New Label With {.Text = t, .AutoSize = True, .Location = New Point(x, y)})
    End Sub

    Private Function NuovoNumero(ByVal min As Decimal, ByVal max As Decimal, ByVal v As Decimal, ByVal x As Integer, ByVal y As Integer) As NumericUpDown
        Dim n As New NumericUpDown
        n.DecimalPlaces = 4
        n.Minimum = min
        n.Maximum = max
        n.Value = v
        n.Location = New Point(x, y)
        n.Size = New Size(100, 20)
        Return n
    End Function

#Region "Proprietà"
    ''' <summary>Parametri spettrali dello stato limite di salvaguardia della vita.</summary>
    Public ReadOnly Property SpeSLUDati() As DatiSpettro
        Get
            Return m_slu
        End Get
    End Property

    ''' <summary>Vero se l'ultimo calcolo non è riuscito (o non è stato eseguito).</summary>
    Public ReadOnly Property SpeErroreCalcolo() As Boolean
        Get
            Return m_errore
        End Get
    End Property
#End Region

#Region "Calcolo"
    ''' <summary>Periodo di ritorno [anni] per vita nominale, coefficiente d'uso e probabilità di superamento.</summary>
    Public Shared Function PeriodoRitorno(ByVal vn As Double, ByVal cu As Double, ByVal pvr As Double) As Double
        Dim vr As Double = Math.Max(vn * cu, 35.0)
        Return -vr / Math.Log(1.0 - pvr)
    End Function

    ''' <summary>Distanza [km] fra due punti di longitudine e latitudine date (sfera di raggio 6371 km).</summary>
    Private Shared Function Distanza(ByVal lon0 As Double, ByVal lat0 As Double, ByVal lon1 As Double, ByVal lat1 As Double) As Double
        Dim r As Double = Math.PI / 180.0
        Dim dlat As Double = (lat1 - lat0) * r, dlon As Double = (lon1 - lon0) * r
        Dim a As Double = Math.Sin(dlat / 2) ^ 2 + Math.Cos(lat0 * r) * Math.Cos(lat1 * r) * Math.Sin(dlon / 2) ^ 2
        Return 2.0 * 6371.0 * Math.Asin(Math.Min(1.0, Math.Sqrt(a)))
    End Function

    ''' <summary>
    ''' Parametri spettrali del sito (lon, lat) per il periodo di ritorno tr dalla tabella del
    ''' reticolo nf. Solleva un'eccezione se il file non ha nodi leggibili o tr è fuori tabella.
    ''' </summary>
    Public Shared Function CalcolaDaReticolo(ByVal nf As String, ByVal lon As Double, ByVal lat As Double, ByVal tr As Double) As DatiSpettro
        If tr < TR_TABELLA(0) OrElse tr > TR_TABELLA(TR_TABELLA.Length - 1) Then
            Throw New ArgumentOutOfRangeException("tr", "Periodo di ritorno fuori dalla tabella (30-2475 anni).")
        End If
        ' I quattro nodi più vicini: distanza e valori (ag, F0, Tc* per ogni TR)
        Dim dn(3) As Double
        Dim vn(3)() As Double
        For k As Integer = 0 To 3
            dn(k) = Double.MaxValue
        Next k
        Dim sep As Char() = {" "c, ControlChars.Tab, ";"c}
        For Each riga As String In IO.File.ReadLines(nf)
            Dim cmp As String() = riga.Split(sep, StringSplitOptions.RemoveEmptyEntries)
            If cmp.Length < 3 + 3 * TR_TABELLA.Length Then Continue For
            Dim v(cmp.Length - 1) As Double
            Dim ok As Boolean = True
            For i As Integer = 1 To 2 + 3 * TR_TABELLA.Length
                If Not Double.TryParse(cmp(i).Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v(i)) Then
                    ok = False
                    Exit For
                End If
            Next i
            If Not ok Then Continue For
            Dim d As Double = Distanza(lon, lat, v(1), v(2))
            ' Inserimento ordinato fra i quattro più vicini
            For k As Integer = 0 To 3
                If d < dn(k) Then
                    For j As Integer = 3 To k + 1 Step -1
                        dn(j) = dn(j - 1)
                        vn(j) = vn(j - 1)
                    Next j
                    dn(k) = d
                    vn(k) = v
                    Exit For
                End If
            Next k
        Next riga
        If vn(3) Is Nothing Then Throw New IO.InvalidDataException("Il file non contiene i nodi del reticolo.")

        ' Periodi della tabella che comprendono tr
        Dim i1 As Integer = 0
        While i1 < TR_TABELLA.Length - 2 AndAlso TR_TABELLA(i1 + 1) < tr
            i1 += 1
        End While
        Dim i2 As Integer = i1 + 1

        Dim ris As New DatiSpettro
        ris.Tr = tr
        Dim p(2) As Double
        For ip As Integer = 0 To 2
            Dim p1 As Double = MediaNodi(dn, vn, 3 + 3 * i1 + ip)
            Dim p2 As Double = MediaNodi(dn, vn, 3 + 3 * i2 + ip)
            p(ip) = Math.Exp(Math.Log(p1) + Math.Log(p2 / p1) * Math.Log(tr / TR_TABELLA(i1)) / Math.Log(TR_TABELLA(i2) / TR_TABELLA(i1)))
        Next ip
        ris.Ag = p(0) / 10.0 * 9.81
        ris.F0 = p(1)
        ris.TcStar = p(2)
        Return ris
    End Function

    ' Media dei quattro nodi pesata con l'inverso della distanza; un nodo che coincide con il
    ' sito dà il suo valore.
    Private Shared Function MediaNodi(ByVal dn() As Double, ByVal vn()() As Double, ByVal col As Integer) As Double
        Dim num As Double = 0, den As Double = 0
        For k As Integer = 0 To 3
            If dn(k) < 0.000001 Then Return vn(k)(col)
            num += vn(k)(col) / dn(k)
            den += 1.0 / dn(k)
        Next k
        Return num / den
    End Function
#End Region

#Region "Eventi"
    Private Sub btn_file_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_file.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Tabella del reticolo (*.txt;*.csv)|*.txt;*.csv|Tutti i file (*.*)|*.*"
            dlg.CheckFileExists = True
            If dlg.ShowDialog(Me) = DialogResult.OK Then txt_file.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btn_calcola_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_calcola.Click
        Try
            Dim tr As Double = PeriodoRitorno(num_vn.Value, CU_CLASSE(Math.Max(cmb_cu.SelectedIndex, 0)), PVR_SLV)
            m_slu = CalcolaDaReticolo(txt_file.Text, num_lon.Value, num_lat.Value, tr)
            m_errore = False
            lb_ris.Text = String.Format("SLV: TR = {0:N0} anni" & Environment.NewLine & "ag = {1:N4} m/s²   F0 = {2:N3}   Tc* = {3:N3} s", _
                                        m_slu.Tr, m_slu.Ag, m_slu.F0, m_slu.TcStar)
        Catch ex As Exception
            m_errore = True
            lb_ris.Text = "Errore di calcolo: " & ex.Message
        End Try
        btn_conf.Enabled = True
    End Sub

    Private Sub btn_conf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_conf.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
