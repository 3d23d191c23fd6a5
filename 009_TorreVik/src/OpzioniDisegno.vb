Namespace TorreVik
''' <summary>
''' Opzioni delle immagini della relazione: scala ed elementi da disegnare (muro, fondazione,
''' pali, dente, tiranti, terreno, carichi, armature) con o senza le loro informazioni.
''' </summary>
Public Class OpzioniDisegno

    Public scala_dis As Double = 0.05
    Public dis_mur As Boolean
    Public dis_mur_bianco As Boolean
    Public info_mur As Boolean
    Public dis_mur_arm As Boolean
    ''' <summary>Ferro da evidenziare (-1 nessuno).</summary>
    Public dis_mur_arm_punf As Integer = -1
    Public dis_fnd As Boolean
    Public info_fnd As Boolean
    Public dis_pal As Boolean
    Public info_pal As Boolean
    Public dis_dnt As Boolean
    Public info_dnt As Boolean
    Public dis_dnt_arm As Boolean
    Public dis_tir As Boolean
    Public info_tir As Boolean
    Public dis_ter As Boolean
    Public info_ter As Boolean
    Public dis_ter_fld As Boolean
    Public dis_ter_zon As Boolean
    ''' <summary>Strato da disegnare: -1 tutti, -2 nessuno.</summary>
    Public dis_ter_ind As Integer = -1
    Public dis_car As Boolean
    Public info_car As Boolean

    Private Sub Azzera()
        dis_mur = False : dis_mur_bianco = False : info_mur = False : dis_mur_arm = False : dis_mur_arm_punf = -1
        dis_fnd = False : info_fnd = False : dis_pal = False : info_pal = False
        dis_dnt = False : info_dnt = False : dis_dnt_arm = False : dis_tir = False : info_tir = False
        dis_ter = False : info_ter = False : dis_ter_fld = False : dis_ter_zon = False : dis_ter_ind = -1
        dis_car = False : info_car = False
    End Sub

    ''' <summary>Muro quotato con fondazione, pali, dente e tiranti.</summary>
    Public Sub ImpostaDefault_Muro()
        Azzera()
        dis_mur = True : info_mur = True : dis_fnd = True : info_fnd = True
        dis_pal = True : dis_dnt = True : dis_tir = True
    End Sub

    Public Sub ImpostaDefault_Pali()
        Azzera()
        dis_mur = True : dis_mur_bianco = True : dis_fnd = True : dis_mur_bianco = True
        dis_pal = True : info_pal = True
    End Sub

    Public Sub ImpostaDefault_Dente()
        Azzera()
        dis_mur = True : dis_mur_bianco = True : dis_fnd = True
        dis_dnt = True : info_dnt = True : dis_dnt_arm = True
    End Sub

    Public Sub ImpostaDefault_Tirante()
        Azzera()
        dis_mur = True : dis_mur_bianco = True : dis_fnd = True
        dis_tir = True : info_tir = True
    End Sub

    ''' <summary>Muro in bianco con tutte le armature.</summary>
    Public Sub ImpostaDefault_Armatura()
        Azzera()
        dis_mur = True : dis_mur_bianco = True : dis_fnd = True
        dis_mur_arm = True : dis_dnt = ESG1_dent_si : dis_dnt_arm = ESG1_dent_si
    End Sub

    ''' <summary>Armatura di un ferro della tabella dei ferri (dis_mur_arm_punf).</summary>
    Public Sub ImpostaDefault_Armatura_tab()
        Dim f As Integer = dis_mur_arm_punf
        ImpostaDefault_Armatura()
        dis_mur_arm_punf = f
    End Sub

    ''' <summary>Muro in bianco con il terreno e i suoi strati.</summary>
    Public Sub ImpostaDefault_Strato()
        Azzera()
        dis_mur = True : dis_mur_bianco = True : dis_fnd = True
        dis_ter = True : info_ter = True
    End Sub

    ''' <summary>Immagine di copertina: muro, terreno, falda e carichi.</summary>
    Public Sub ImpostaDefault_Copertina()
        Azzera()
        dis_mur = True : dis_fnd = True : dis_pal = True : dis_dnt = True : dis_tir = True
        dis_ter = True : dis_ter_fld = True : dis_ter_zon = True : dis_car = True
    End Sub

End Class
End Namespace
