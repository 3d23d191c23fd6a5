''' <summary>
''' Impostazioni di presentazione dei dati geotecnici: unità in cui i controlli mostrano le
''' grandezze che il modello conserva in un'unità fissa.
''' </summary>
Public Module DefinizioneImpostazioni

  Private m_uvel As UMis.UnitaVelocita = UMis.UnitaVelocita.kmDivS

  ''' <summary>
  ''' Unità di velocità delle impostazioni. L'editor della stratigrafia conserva Vs in mm/s e lo
  ''' mostra in m/s convertendo da m/s a questa unità: con km/s (il valore predefinito) il
  ''' fattore è lo stesso 1/1000 che porta i mm/s in m/s, così il valore scritto e quello
  ''' riletto coincidono.
  ''' </summary>
  Public Property UnitaVelocita As UMis.UnitaVelocita
    Get
      Return m_uvel
    End Get
    Set(ByVal value As UMis.UnitaVelocita)
      m_uvel = value
    End Set
  End Property

End Module
