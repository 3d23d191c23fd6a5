' Declares two contracts on top of IGeoFondSup: a circular one with Raggio and Parete(dir)
' returning faces, and a rectangular inclinable one with LatoX, LatoY and four side-wall queries.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Math
Imports MideVan.Formato

Public Interface IGeoFondSupCircolare
    Inherits IGeoFondSup
    ReadOnly Property Raggio As Double
    Function Parete(ByVal dir As G3dVettore) As G3dFacciaRett()
End Interface

Public Interface IGeoFondSupRettangolare
    Inherits IGeoFondSupInclinata

    ReadOnly Property LatoX As Double
    ReadOnly Property LatoY As Double

    Function PareteYNeg() As G3dFacciaRett()
    Function PareteYPos() As G3dFacciaRett()
    Function PareteXNeg() As G3dFacciaRett()
    Function PareteXPos() As G3dFacciaRett()

End Interface
