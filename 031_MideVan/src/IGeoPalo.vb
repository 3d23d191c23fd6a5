' Declares read-only contracts with no implementation. IGeoPalo describes an element by two end
' points P0 and P1, Lunghezza, Tipo and Peso. It offers diameter and friction queries keyed by a
' MatCoordLim and the indexed value QnVal with its count QnNum. It also has two indexed groups,
' Qaac and Qaat, each made of a count plus Z, Di and De per index. IGeoPaloVerticale repeats the
' diameter and friction queries keyed by a z coordinate.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Math
Imports MideVan.Formato
Imports MideVan.Geo

Public Interface IGeoPalo

    ReadOnly Property P0() As G3dPunto
    ReadOnly Property P1() As G3dPunto
    ReadOnly Property QnNum() As Integer
    Default ReadOnly Property QnVal(ByVal i As Integer) As Double
    ReadOnly Property Lunghezza() As Double
    ReadOnly Property Tipo() As ModEsecPalo

    Function Diametro() As Double
    Function QbDiametro() As Double
    Function QsMatAttrito(ByVal s As MatCoordLim) As TipoMatAttrito
    Function QscDiametro(ByVal s As MatCoordLim) As Double
    Function QstDiametro(ByVal s As MatCoordLim) As Double
    Function PlDiametro(ByVal s As MatCoordLim) As Double


    ReadOnly Property QaacNum() As Integer
    Function QaacZ(ByVal i As Integer) As Double
    Function QaacDi(ByVal i As Integer) As Double
    Function QaacDe(ByVal i As Integer) As Double


    ReadOnly Property QaatNum() As Integer
    Function QaatZ(ByVal i As Integer) As Double
    Function QaatDi(ByVal i As Integer) As Double
    Function QaatDe(ByVal i As Integer) As Double

    Function Peso() As Double

End Interface

''' <summary>
''' Adds the z range ZMin to ZMax and z-based versions of the MatCoordLim queries declared in
''' IGeoPalo.
''' </summary>
Public Interface IGeoPaloVerticale
    Inherits IGeoPalo

    ReadOnly Property ZMax() As Double
    ReadOnly Property ZMin() As Double

    Function QbQuotaZ() As Double
    Function QsMatAttritoZ(ByVal z As Double) As TipoMatAttrito
    Function QscDiametroZ(ByVal z As Double) As Double
    Function QstDiametroZ(ByVal z As Double) As Double
    Function PlDiametroZ(ByVal z As Double) As Double

End Interface
