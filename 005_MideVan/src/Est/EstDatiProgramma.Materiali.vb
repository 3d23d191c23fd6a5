Imports System.IO

Partial Public Class EstDatiProgramma

    Private m_propmat As New EstMateriali

    ''' <summary>Materiali della base dei materiali letta da LeggiPropMateriali.</summary>
    Public ReadOnly Property PropMateriali() As EstMateriali
        Get
            Return m_propmat
        End Get
    End Property

    ''' <summary>
    ''' Legge la base dei materiali (EstMateriali.FILE_MATERIALI nella cartella dei dati
    ''' personalizzati): un record per riga, "Chiave = valore"; i valori mancanti restano quelli
    ''' predefiniti (C25/30, B450C, muratura di mattoni pieni).
    ''' </summary>
    Public Sub LeggiPropMateriali()
        m_propmat = New EstMateriali
        m_propmat.Leggi(Path.Combine(DirCustom, EstMateriali.FILE_MATERIALI))
    End Sub

End Class

