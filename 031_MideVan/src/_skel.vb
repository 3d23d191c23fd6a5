Partial Public Class GeoMuroSpintaCuneo
  Public Class DatiStrato : End Class
  Public Class DatiFalda : End Class
  Public Class OpzioniSpinta : End Class
  Public Class DatiRiempimento : End Class
  Public Class DatiAzioni : End Class
  Public Class DatiCaricoDistribuito : End Class
  Public Class DatiCaricoConcentrato : End Class
End Class






















Partial Public Class GeoMuroSpintaCuneo
  Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
  End Function
  Public Function Controlla(aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
  End Function
End Class
