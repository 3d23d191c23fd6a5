Imports p_gest
Imports p_leggi3D
Imports System.IO.File

Module NI02_Module1

    'DEL modulo MODULO di ASSIRIS, importato qui
    '  nella procedura iniziale di INPUT CN0

    Public Const NI30_numero_aste_base As Integer = 5
    Public Const NI30_numero_nodi As Integer = 1000
    Public Const NI30_numero_casi As Integer = 100
    Public Const NI30_numero_sollecitazioni As Integer = 10000
    Public Const NI30_selezioni_per_stringa As Integer = 100

    Public Const ni30_nomefile As String = "ni_pannello.ni0" 'nome del file dati CN0 
    Public parprote As Integer ' parametro in protuguese
    Public pardebug As Integer
    Public DatiCnd As String
    Public ni31_descrizione As String
    Public ni31_nomenodobase As Integer
    Public ni31_numeroastebase As Integer
    Public n31_coloresfondo As Integer = 0
    ''' <summary>
    ''' Bound 5 gives six slots, indices 0 to 5.
    ''' </summary>
    Public ni31_nomiastebase(NI30_numero_aste_base) As Integer
    'PER LA SELEZIONE DEI NOMI DEI NODI E DELLE ASTE BASE
    Public ni31_sel_tiposelezione As Integer
    Public ni31_sel_stringanominodi As String
    Public ni31_sel_nodiPunDes As Integer
    Public ni31_sel_stringanomiaste(NI30_numero_aste_base) As String
    Public ni31_sel_astePundes(NI30_numero_aste_base) As Integer
    'PER GLI ELEMENTI DEL NI31_ASSIRIS_DEF_MOD
    Public ni31_assiris_coordsuNodobase As Integer
    Public ni31_assiris_origine(2) As Double
    Public ni31_assiris_X(2) As Double
    Public ni31_assiris_Y(2) As Double
    Public ni31_assiris_reazioni As Integer
    Public ni31_assiris_tipo As Integer
    Public ni31_assiris_nomeasta As Integer
    Public ni31_assiris_fineasta As Integer
    'IMPOSTO IL VETTORE DEI CASI ATTIVI
    Public Const ni31_numero_casi As Integer = NI30_numero_casi
    Public ni31_cas_attivo(ni31_numero_casi) As Integer
    Public ni31_cas_sesattivo As Integer = 0
    'NI31S.vb
    '***********************************************
    Public ni31_rifRis_origine(2) As Double
    Public ni31_rifRis_vers_i(2) As Double
    Public ni31_rifRis_vers_j(2) As Double
    Public ni31_rifRis_vers_k(2) As Double
    Public Const ni31_numero_nodi As Integer = NI30_numero_nodi
    Public ni31_nronod As Integer 'il numero dei nodi base impostati

    ''' <summary>
    ''' Rows are indexed by base node and columns by base member slot 0 to 5, the same shape as
    ''' ni31_nomast.
    ''' </summary>
    Public ni31_versoasta(ni31_numero_nodi, NI30_numero_aste_base) As Integer
    Public ni31_nomnod(ni31_numero_nodi) As Integer
    Public ni31_nomast(ni31_numero_nodi, NI30_numero_aste_base) As Integer
    '******************************************
    Public n33_caso(NI30_numero_sollecitazioni) As Integer
    Public n33_sestetto(NI30_numero_sollecitazioni) As Integer
    Public n33_nodo(NI30_numero_sollecitazioni) As Integer
    Public n33_nrosol As Integer
    ''' <summary>
    ''' Six components per force set (first index 0 to 5), one column per recorded set, sharing its
    ''' second index with n33_caso, n33_sestetto and n33_nodo.
    ''' </summary>
    Public n33_sollec(5, NI30_numero_sollecitazioni) As Double
    ''' <summary>
    ''' Two rows by six components, index 0 to 5 as in n33_sollec.
    ''' </summary>
    Public n33_punmax(1, 5) As Integer

    Public ni32_str3d As New LegStr
    ' la struttura 3D definita nel Modulo di Input
    Public ni32_oriem As New LegOri
    ' le orientazioni dei membri 
    Public ni32_desast3d As New legdesast
    ' le descrizioni delle aste 3D
    Public ni32_desnod3d As New legdesnod
    ' le descrizioni dei nodi 3D
    Public ni32_casi3d As New LegCas
    ' il tipo e il numero delle sollecitazioni agenti
    Public dqf As dbGrafico_cond
    ' gli stili di testo dei disegni

    Function ni11_nromaxSes_() As Integer

        'caccia il nro max di sesteiggiature
        ' esistenti caso per caso

        Dim nromaxSes As Integer = 0

        ' With no load cases the loop is skipped and 0 is returned.
        For K As Integer = 0 To ni32_casi3d.nrocas_cas - 1

            ' nroses_cas is read from index 0 up to nrocas_cas - 1.
            nromaxSes = Math.Max(nromaxSes, ni32_casi3d.nroses_cas(K))
        Next K

        Return nromaxSes

    End Function


End Module
