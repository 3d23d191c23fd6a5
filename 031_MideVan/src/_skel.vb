Public Class G3dFacciaRett : End Class
Public Class G2dVettApp : End Class
Public Class GeoDatiFondSupCasoCarico : End Class
Public Class GeoDatiFondSupPianoPosaRettangolare : End Class
Public Class GeoFondSup
  Public Class OpzCalcolo : End Class
End Class
Public Class CtrTipoTerreno : Inherits UserControl
 Public Event ISDatoCambiato As EventHandler
End Class
Public Class CtrMiniCad : Inherits UserControl : End Class
Partial Public Class GeoMuroSpintaCuneo
  Public Class DatiStrato : End Class
  Public Class DatiFalda : End Class
  Public Class OpzioniSpinta : End Class
  Public Class DatiRiempimento : End Class
  Public Class DatiAzioni : End Class
  Public Class DatiCaricoDistribuito : End Class
  Public Class DatiCaricoConcentrato : End Class
End Class
Public MustInherit Class GeoPaloMetKs : End Class





Public MustInherit Class GeoPaloMetQbAssegnato : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbVesic : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbJamLan : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbReeseONeill : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbBerezantzev : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbCoesivo : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbAgi : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbRoccia : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetQbAvvitato : Inherits GeoPaloMetQb : End Class
Public MustInherit Class GeoPaloMetTrBroms : Inherits GeoPaloMetTr : End Class
Public MustInherit Class GeoPaloMetTrAssegnato : Inherits GeoPaloMetTr : End Class
Public MustInherit Class GeoPaloMetTrCoesivo : Inherits GeoPaloMetTr : End Class
Public MustInherit Class GeoPaloMetTrBrinchHansen : Inherits GeoPaloMetTr : End Class
Public MustInherit Class GeoPaloMetKsLineare : Inherits GeoPaloMetKs : End Class
Public MustInherit Class GeoPaloMetKsAssegnato : Inherits GeoPaloMetKs : End Class
Public MustInherit Class GeoPaloMetKsPalmerThompson : Inherits GeoPaloMetKs : End Class
Partial Public Class GeoMuroSpintaCuneo
  Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
  End Function
  Public Function Controlla(aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
  End Function
End Class
