''' <summary>
''' Scelta del tipo di materiale di uno strato: terreno (con il sottogruppo del sistema unificato)
''' o roccia (con la classe di resistenza e lo stato di fratturazione). Segnala con ISDatoCambiato
''' ogni scelta fatta dall'utente; le impostazioni da codice non generano l'evento.
''' </summary>
Public Class CtrTipoTerreno
  Inherits UserControl

  ''' <summary>L'utente ha cambiato il tipo o la classe.</summary>
  Public Event ISDatoCambiato As EventHandler

  Private ReadOnly c_ter As RadioButton
  Private ReadOnly c_roc As RadioButton
  Private ReadOnly c_sg As ComboBox
  Private ReadOnly c_res As ComboBox
  Private ReadOnly c_con As ComboBox
  Private ReadOnly c_lsg As Label
  Private ReadOnly c_lres As Label
  Private ReadOnly c_lcon As Label

  Private m_tip As Geo.TipoTerreno = Geo.TipoTerreno.Terreno
  Private m_ct As GeoClasseTerreno = GeoClasseTerreno.ClasseSabbiaMedia
  Private m_cr As GeoClasseRoccia = GeoClasseRoccia.ClasseRocciaMediaResistenza
  ' Vero mentre i controlli vengono riempiti da codice: gli eventi dei controlli non sono scelte.
  Private m_agg As Boolean

  Public Sub New()
    c_ter = New RadioButton() With {.Text = "Terreno", .Location = New Point(3, 3), .AutoSize = True}
    c_roc = New RadioButton() With {.Text = "Roccia", .Location = New Point(120, 3), .AutoSize = True}
    c_lsg = New Label() With {.Text = "Classe (USCS)", .Location = New Point(3, 32), .AutoSize = True}
    c_sg = New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(3, 48), .Width = 290}
    c_lres = New Label() With {.Text = "Resistenza", .Location = New Point(3, 32), .AutoSize = True}
    c_res = New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(3, 48), .Width = 290}
    c_lcon = New Label() With {.Text = "Fratturazione", .Location = New Point(3, 76), .AutoSize = True}
    c_con = New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(3, 92), .Width = 290}
    c_sg.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    c_res.Anchor = c_sg.Anchor
    c_con.Anchor = c_sg.Anchor

    For Each sg As GeoClasseTerreno.SUSottoGruppo In [Enum].GetValues(GetType(GeoClasseTerreno.SUSottoGruppo))
      c_sg.Items.Add(GeoClasseTerreno.DescrizioneSottoGruppo(sg, False))
    Next
    c_res.Items.AddRange(New Object() {"Molto bassa", "Bassa", "Media", "Alta", "Molto alta"})
    c_con.Items.AddRange(New Object() {"Intatta", "Poco fratturata", "Fratturata", "Molto fratturata", "Completamente fratturata"})

    Me.SuspendLayout()
    Me.Controls.AddRange(New Control() {c_ter, c_roc, c_lsg, c_sg, c_lres, c_res, c_lcon, c_con})
    Me.Size = New Size(300, 128)
    Me.ResumeLayout(False)

    AddHandler c_ter.CheckedChanged, AddressOf Scelta
    AddHandler c_roc.CheckedChanged, AddressOf Scelta
    AddHandler c_sg.SelectedIndexChanged, AddressOf Scelta
    AddHandler c_res.SelectedIndexChanged, AddressOf Scelta
    AddHandler c_con.SelectedIndexChanged, AddressOf Scelta
    Aggiorna()
  End Sub

  ''' <summary>Tipo di materiale.</summary>
  Public Property TerTipo As Geo.TipoTerreno
    Get
      Return m_tip
    End Get
    Set(ByVal value As Geo.TipoTerreno)
      m_tip = value
      Aggiorna()
    End Set
  End Property

  ''' <summary>Classe del terreno (significativa con TerTipo = Terreno).</summary>
  Public Property TerClasseTerreno As GeoClasseTerreno
    Get
      Return m_ct
    End Get
    Set(ByVal value As GeoClasseTerreno)
      m_ct = value
      Aggiorna()
    End Set
  End Property

  ''' <summary>Classe della roccia (significativa con TerTipo = Roccia).</summary>
  Public Property TerClasseRoccia As GeoClasseRoccia
    Get
      Return m_cr
    End Get
    Set(ByVal value As GeoClasseRoccia)
      m_cr = value
      Aggiorna()
    End Set
  End Property

  ' Porta i valori nei controlli e mostra solo quelli del tipo scelto.
  Private Sub Aggiorna()
    m_agg = True
    c_ter.Checked = (m_tip <> Geo.TipoTerreno.Roccia)
    c_roc.Checked = (m_tip = Geo.TipoTerreno.Roccia)
    c_sg.SelectedIndex = CInt(m_ct.Sottogruppo)
    c_res.SelectedIndex = CInt(m_cr.ClasseResistenza)
    c_con.SelectedIndex = CInt(m_cr.ClasseContinuita)
    Dim roc As Boolean = c_roc.Checked
    c_lsg.Visible = Not roc
    c_sg.Visible = Not roc
    c_lres.Visible = roc
    c_res.Visible = roc
    c_lcon.Visible = roc
    c_con.Visible = roc
    m_agg = False
  End Sub

  ' Una scelta dell'utente: legge i controlli e la segnala.
  Private Sub Scelta(ByVal sender As Object, ByVal e As EventArgs)
    If m_agg Then Exit Sub
    ' Dei due radio solo quello che diventa selezionato conta.
    If TypeOf sender Is RadioButton AndAlso Not CType(sender, RadioButton).Checked Then Exit Sub
    m_tip = If(c_roc.Checked, Geo.TipoTerreno.Roccia, Geo.TipoTerreno.Terreno)
    If c_sg.SelectedIndex >= 0 Then m_ct = New GeoClasseTerreno(CType(c_sg.SelectedIndex, GeoClasseTerreno.SUSottoGruppo))
    If c_res.SelectedIndex >= 0 AndAlso c_con.SelectedIndex >= 0 Then
      m_cr = New GeoClasseRoccia(CType(c_res.SelectedIndex, GeoClasseRoccia.CRClasseResistenza), CType(c_con.SelectedIndex, GeoClasseRoccia.CRClasseContinuita))
    End If
    Aggiorna()
    RaiseEvent ISDatoCambiato(Me, EventArgs.Empty)
  End Sub

End Class
