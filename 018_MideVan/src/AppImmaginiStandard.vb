' Maps ground categories to Risorse.NomeImmagine identifiers through read-only module properties
' that each return one fixed enumeration member. General and specific entries can share an image,
' so there are fewer distinct images than properties.
Option Explicit On
Option Strict On
Option Infer Off

Namespace MideVan
Public Module AppImmaginiStandard

    'Retini
    ReadOnly Property RetinoTerrenoNonCoesivo() As Risorse.NomeImmagine
        Get
            ' The general non-cohesive entry returns the same member as
            ' RetinoTerrenoNonCoesivoSabbia, but each property holds its own value, so changing
            ' one leaves the other untouched.
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoSabbia
        End Get
    End Property
    ReadOnly Property RetinoTerrenoNonCoesivoSabbia() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoSabbia
        End Get
    End Property
    ReadOnly Property RetinoTerrenoNonCoesivoGhiaia() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoGhiaia
        End Get
    End Property
    ReadOnly Property RetinoTerrenoCoesivo() As Risorse.NomeImmagine
        Get
            ' The general cohesive entry shares the Limo image with RetinoTerrenoCoesivoLimo. The
            ' Argilla image is reachable only through RetinoTerrenoCoesivoArgilla.
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoLimo
        End Get
    End Property
    ReadOnly Property RetinoTerrenoCoesivoLimo() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoLimo
        End Get
    End Property
    ReadOnly Property RetinoTerrenoCoesivoArgilla() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoArgilla
        End Get
    End Property
    ReadOnly Property RetinoTerrenoOrganico() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoOrganico
        End Get
    End Property
    ReadOnly Property RetinoRoccia() As Risorse.NomeImmagine
        Get
            Return Risorse.NomeImmagine.ImmaginiTerreniTerrenoRoccia
        End Get
    End Property

End Module
End Namespace
