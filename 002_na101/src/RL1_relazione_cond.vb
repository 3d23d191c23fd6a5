' Builds a report in a temporary file, either as plain text or as RTF, writing it piece by piece
' through one shared StreamWriter. The calls must come in order: RL5_impostazioni_iniziali sets
' the mode and styles and clears the formatting cache; RL5_apertura_file creates the file and, for
' RTF, writes the colour table, font table, header and footer; the insert methods add titles,
' text, tables, images, tab settings and breaks; RL5_chiusura_file closes the RTF group and the
' file. The formatting helpers remember the last bold, alignment, font, colour and size they
' wrote, and they emit an RTF control word only when that value changes. Before a string is
' written, any inline "{...}" segment in it is rewritten into RTF groups or into text-mode
' spacing.
Imports System.Drawing.text
Public Class RL1_relazione_cond
  ''' <summary>
  ''' The arrays sized with these constants have indices 0 to 10, which gives 11 slots, but the
  ''' pointer functions stop adding entries at 10.
  ''' </summary>
  Private Const NROMAXFONT = 10
  Private Const NROMAXCOLORI = 10
  ''' <summary>
  ''' This converts millimetres to RTF twips. For example, the default 15 mm tab gives CInt(850.5),
  ''' which is 850 under VB's round-half-to-even rule.
  ''' </summary>
  Private Const DA_MM_A_TWIPS = 56.7 'qtù la conversione corretta sarebbbe 56.6929134, ma Word legge meglio con 56.7
  ''' <summary>
  ''' The image code uses only the ratio of the two sizes divided by this constant, so the divisor
  ''' cancels out of the computed picture height or width.
  ''' </summary>
  Private Const DA_MM_A_PIXEL = 3.78
  Private Const LARG_FOGLIO_MM = 160 'larghezza carta =210 mm (A4)
  ''' <summary>
  ''' RL5_apertura_file opens this writer and RL5_chiusura_file closes it. Every insert method
  ''' writes to it, so none of them may be called outside that window.
  ''' </summary>
  Private RL3_pf1 As IO.StreamWriter
  ''' <summary>
  ''' Mode 0 writes plain text and mode 1 writes RTF. Most methods test for 1 and treat every other
  ''' value as text.
  ''' </summary>
  Private RL3_vari_tipo As Integer = 1 '0->.txt 1->.rtf
  ''' <summary>
  ''' RL5_impostazioni_iniziali overwrites this on every call, because it has no "keep" sentinel.
  ''' The header is written only in RTF, and only when this is not empty.
  ''' </summary>
  Private RL3_vari_intestazione_pagine As String = ""
  ''' <summary>
  ''' This is the text-mode line width in characters. Centering and line wrapping both use it.
  ''' </summary>
  Private RL3_vari_nroc As Integer = 80

  Private RL3_vari_rtf_tablungh_default As Integer = 15 'mm
  Private RL3_vari_txt_tablungh_default As Integer = 8 'caratteri
  ''' <summary>
  ''' This is the current text-mode tab width. RL5_ins_impostatab_inizio changes it, and
  ''' RL5_ins_impostatab_fine or RL5_impostazioni_iniziali restores the default.
  ''' </summary>
  Private RL3_vari_txt_tablungh As Integer 'caratteri

  Private RL3_nrofont As Integer = 0
  ''' <summary>
  ''' A font's position in this array is its RTF \f index.
  ''' </summary>
  Private RL3_nomefont(NROMAXFONT) As String

  Private RL3_nrocolori As Integer = 0
  ''' <summary>
  ''' A colour's position in this array is its RTF \cf index.
  ''' </summary>
  Private RL3_colore(NROMAXCOLORI) As Integer 'array formato Integer windows

  Private RL3_tit1_font As String = "Verdana"
  ''' <summary>
  ''' Sizes are RTF half-points, so 24 gives \fs24, which is 12 pt.
  ''' </summary>
  Private RL3_tit1_dime As Integer = 24
  Private RL3_tit1_colo As Integer = VarBan.VarieBanDrawing.ColInteroDaWin_(Color.Black)
  ''' <summary>
  ''' Position codes are 0 left, 1 centered, 2 justified, and any other value right.
  ''' </summary>
  Private RL3_tit1_posi As Integer = 1 'centrato
  Private RL3_tit1_gras As Integer = 1

  Private RL3_tit2_font As String = "Verdana"
  Private RL3_tit2_dime As Integer = 20
  Private RL3_tit2_colo As Integer = VarBan.VarieBanDrawing.ColInteroDaWin_(Color.RoyalBlue)
  Private RL3_tit2_posi As Integer = 1 'centrato
  Private RL3_tit2_gras As Integer = 1

  Private RL3_tesg_font As String = "Verdana"
  ''' <summary>
  ''' The body-text size is also used for the page header and the footer.
  ''' </summary>
  Private RL3_tesg_dime As Integer = 18
  Private RL3_tesg_colo As Integer = VarBan.VarieBanDrawing.ColInteroDaWin_(Color.Black)

  Private RL3_tabe_font As String = "Courier new"
  Private RL3_tabe_dime As Integer = 18
  Private RL3_tabe_colo As Integer = VarBan.VarieBanDrawing.ColInteroDaWin_(Color.DarkBlue)

  ''' <summary>
  ''' These hold the last formatting written to the RTF. A value of -1 means unknown, so the next
  ''' formatting call always writes its control word.
  ''' </summary>
  Private RL3_formattazione_precedente_grassetto As Integer
  Private RL3_formattazione_precedente_posizione As Integer
  Private RL3_formattazione_precedente_font As Integer
  Private RL3_formattazione_precedente_colore As Integer
  Private RL3_formattazione_precedente_dimensione As Integer

  Public Sub New()

  End Sub

  ''' <summary>
  ''' The path is always the same name in the temporary directory, so each new report overwrites the
  ''' previous one. With tipofile -1 and RTF mode the name ends in "_tmp.rtf", and any value other
  ''' than 0 or 1 gives ".jpg".
  ''' </summary>
  Public Function RL5_nomefile_tmp_(Optional ByVal tipofile As Integer = -1) As String
    '-1: assumi il tipo in tal senso
    ' 0: txt
    ' 1: rtf
    ' 2: jpg
    Dim nomefile As String
    nomefile = p_gest.gest.Gestionale.ge2_dir.dirTem & "\" & p_gest.gest.Gestionale.ge2_INIFILE & "_tmp"

    If (tipofile = -1) Then tipofile = RL3_vari_tipo
    If (tipofile = 0) Then
      nomefile = nomefile & ".txt"
    ElseIf (tipofile = 1) Then
      nomefile = nomefile & ".rtf"
    Else
      nomefile = nomefile & ".jpg"
    End If

    Return nomefile

  End Function

  ''' <summary>
  ''' ritorno is 1 when the file was created and 0 when deleting or creating it failed, in which
  ''' case the user has already seen a message. In text mode nothing more is written; in RTF mode
  ''' the document prolog follows.
  ''' </summary>
  Public Sub RL5_apertura_file(ByRef ritorno As Integer)
    Dim NomeFile As String
    NomeFile = RL5_nomefile_tmp_()
    ritorno = 1
    Try
      ' The old file is deleted first. If it cannot be deleted or recreated, for example because
      ' it is still open, control goes to the Catch block.
      If (Dir(NomeFile) <> "") Then Kill(NomeFile)
      RL3_pf1 = New IO.StreamWriter(NomeFile) 'se è ancora occupato ...
    Catch ex As Exception
      MsgBox("Errore in scrittura del file " & NomeFile & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
      ritorno = 0
      ' RL3_pf1 may still hold a writer from an earlier report of this instance, so it is closed
      ' here.
      If Not (RL3_pf1 Is Nothing) Then RL3_pf1.Close()
      Exit Sub
    End Try

    If (RL3_vari_tipo = 0) Then Exit Sub
    'siamo RTF...fissa colorazioni e impostazioni generali

    RL3_formattazione_precedente_colore = -1 'cosi inserisce anche \cf0 (sucessivamente dopo aver messo tutte le tabelle un RL5_ins_testo o RL5_ins_titolo)
    RL3_pf1.WriteLine("{\rtf1\ansi\ansicpg1252\deff0")
    ' The default tab stop is given in twips, so with the default 15 mm this writes \deftab850.
    RL3_pf1.WriteLine("\deftab" & CInt(RL3_vari_rtf_tablungh_default * DA_MM_A_TWIPS))

    Dim rr1 As String
    'inizializza colori e font
    RL3_nrocolori = 0
    RL6_puntatore_colore_(RL3_tit1_colo)
    RL6_puntatore_colore_(RL3_tit2_colo)
    RL6_puntatore_colore_(RL3_tesg_colo)
    RL6_puntatore_colore_(RL3_tabe_colo)

    rr1 = "{\colortbl "
    ' Each entry has the form "\redR\greenG\blueB;", so black becomes "\red0\green0\blue0;".
    For i = 0 To RL3_nrocolori - 1
      rr1 = rr1 & RL6_rtf_colore_rgb_(RL3_colore(i)) & ";"
    Next
    rr1 = rr1 & "}"
    RL3_pf1.WriteLine(rr1)

    RL3_nrofont = 0
    RL6_puntatore_font_(RL3_tit1_font)
    RL6_puntatore_font_(RL3_tit2_font)
    RL6_puntatore_font_(RL3_tesg_font)
    RL6_puntatore_font_(RL3_tabe_font)

    ' With the defaults this gives "{\fonttbl \f0 Verdana;\f1 Courier new;}".
    rr1 = "{\fonttbl "
    For i = 0 To RL3_nrofont - 1
      rr1 = rr1 & "\f" & i & " " & RL3_nomefont(i)
      ' The four registrations above guarantee at least one font, so the last iteration always
      ' writes the closing ";}".
      If (i = RL3_nrofont - 1) Then
        rr1 = rr1 & ";}"
      Else
        rr1 = rr1 & ";"
      End If
    Next
    RL3_pf1.WriteLine(rr1)

    If (RL3_vari_intestazione_pagine <> "") Then
      ' The header text is trimmed and written at the body-text size.
      rr1 = "{\header\pard\plain\posxc\fs"
      rr1 = rr1 & RL3_tesg_dime & " "
      rr1 = rr1 & Trim(RL3_vari_intestazione_pagine)
      rr1 = rr1 & " \par}"
      RL3_pf1.WriteLine(rr1)
    End If
    'il numero della pagina
    rr1 = ("{\footer\pard\plain\posxr\fs" & RL3_tesg_dime & " {\field{\*\fldinst PAGE}}\par}")
    RL3_pf1.WriteLine(rr1)
  End Sub

  Public Sub RL5_chiusura_file()
    ' The final brace balances the "{\rtf1" group opened in RL5_apertura_file. This method
    ' therefore needs a writer that was opened successfully.
    If (RL3_vari_tipo = 1) Then
      RL3_pf1.WriteLine("}") 'finale ...
    End If
    RL3_pf1.Close()
  End Sub

  ''' <summary>
  ''' For every argument except intestazione_pagine, a value of -1 or "default" keeps the current
  ''' setting, so settings persist from call to call. Call this before RL5_apertura_file, because
  ''' that method builds the colour and font tables from these values. A font or colour first used
  ''' after the tables are written would get an index the file's tables do not contain.
  ''' </summary>
  Public Sub RL5_impostazioni_iniziali(Optional ByVal vari_tipo As Integer = -1, _
                                  Optional ByVal vari_rtf_tablungh As Integer = -1, _
                                  Optional ByVal vari_txt_tablungh As Integer = -1, _
                                  Optional ByVal intestazione_pagine As String = "", _
                                  Optional ByVal tit1_font As String = "default", Optional ByVal tit1_dime As Integer = -1, _
                                  Optional ByVal tit1_colo As Integer = -1, Optional ByVal tit1_posi As Integer = -1, _
                                  Optional ByVal tit1_gras As Integer = -1, Optional ByVal tit2_font As String = "default", _
                                  Optional ByVal tit2_dime As Integer = -1, Optional ByVal tit2_colo As Integer = -1, _
                                  Optional ByVal tit2_posi As Integer = -1, Optional ByVal tit2_gras As Integer = -1, _
                                  Optional ByVal tesg_font As String = "default", Optional ByVal tesg_dime As Integer = -1, _
                                  Optional ByVal tesg_colo As Integer = -1, _
                                  Optional ByVal tesg_nroc As Integer = -1, _
                                  Optional ByVal tabe_font As String = "default", Optional ByVal tabe_dime As Integer = -1, _
                                  Optional ByVal tabe_colo As Integer = -1)

    If (vari_tipo <> -1) Then RL3_vari_tipo = vari_tipo
    If (vari_rtf_tablungh <> -1) Then RL3_vari_rtf_tablungh_default = vari_rtf_tablungh
    If (vari_txt_tablungh <> -1) Then RL3_vari_txt_tablungh_default = vari_txt_tablungh
    RL3_vari_intestazione_pagine = intestazione_pagine

    If (tit1_font <> "default") Then RL3_tit1_font = tit1_font
    If (tit1_dime <> -1) Then RL3_tit1_dime = tit1_dime
    If (tit1_colo <> -1) Then RL3_tit1_colo = tit1_colo
    If (tit1_posi <> -1) Then RL3_tit1_posi = tit1_posi
    If (tit1_gras <> -1) Then RL3_tit1_gras = tit1_gras

    If (tit2_font <> "default") Then RL3_tit2_font = tit2_font
    If (tit2_dime <> -1) Then RL3_tit2_dime = tit2_dime
    If (tit2_colo <> -1) Then RL3_tit2_colo = tit2_colo
    If (tit2_posi <> -1) Then RL3_tit2_posi = tit2_posi
    If (tit2_gras <> -1) Then RL3_tit2_gras = tit2_gras

    If (tesg_font <> "default") Then RL3_tesg_font = tesg_font
    If (tesg_dime <> -1) Then RL3_tesg_dime = tesg_dime
    If (tesg_colo <> -1) Then RL3_tesg_colo = tesg_colo
    ' tesg_nroc sets the text-mode line width that centering and wrapping use.
    If (tesg_nroc <> -1) Then RL3_vari_nroc = tesg_nroc

    If (tabe_font <> "default") Then RL3_tabe_font = tabe_font
    If (tabe_dime <> -1) Then RL3_tabe_dime = tabe_dime
    If (tabe_colo <> -1) Then RL3_tabe_colo = tabe_colo

    ' Resetting the cache to -1 makes the first insert write every formatting control word.
    RL3_formattazione_precedente_grassetto = -1
    RL3_formattazione_precedente_posizione = -1
    RL3_formattazione_precedente_font = -1
    RL3_formattazione_precedente_colore = -1
    RL3_formattazione_precedente_dimensione = -1

    ' This cancels any text-mode tab width set by RL5_ins_impostatab_inizio.
    RL3_vari_txt_tablungh = RL3_vari_txt_tablungh_default
  End Sub

  ''' <summary>
  ''' In RTF this writes only the formatting that changed, then the trimmed title followed by
  ''' numerodiparincoda \par words. In text mode it centers the title and adds n-1 newlines, because
  ''' WriteLine already ends one line; with n=3 both modes give three breaks.
  ''' </summary>
  Public Sub RL5_ins_titolo1(ByVal stringa As String, Optional ByVal numerodiparincoda As Integer = 1)
    Dim i As Integer
    Dim ns As String

    ' Inline "{...}" segments are rewritten before the text is formatted.
    RL6_rtf_eccezioni_base(stringa)
    If (RL3_vari_tipo = 1) Then
      ' .rtf
      RL6_formattazione_grassetto(RL3_tit1_gras)
      RL6_formattazione_posizione(RL3_tit1_posi)
      ' The lookup returns the index registered in RL5_apertura_file, provided the style has not
      ' changed since then.
      RL6_formattazione_font(RL6_puntatore_font_(RL3_tit1_font))
      RL6_formattazione_colore(RL6_puntatore_colore_(RL3_tit1_colo))
      RL6_formattazione_dimensione(RL3_tit1_dime)
      ns = Trim(stringa)
      For i = 0 To numerodiparincoda - 1
        ns = ns & "\par"
      Next
    Else
      ns = RL6_txt_posizione_(stringa, RL3_tit1_posi)
      For i = 0 To numerodiparincoda - 2
        ns = ns & vbNewLine
      Next
    End If
    RL3_pf1.WriteLine(ns)
  End Sub

  ''' <summary>
  ''' This works the same way as RL5_ins_titolo1, but uses the second title style.
  ''' </summary>
  Public Sub RL5_ins_titolo2(ByVal stringa As String, Optional ByVal numerodiparincoda As Integer = 1)
    Dim i As Integer
    Dim ns As String

    RL6_rtf_eccezioni_base(stringa)
    If (RL3_vari_tipo = 1) Then
      ' .rtf
      RL6_formattazione_grassetto(RL3_tit2_gras)
      RL6_formattazione_posizione(RL3_tit2_posi)
      RL6_formattazione_font(RL6_puntatore_font_(RL3_tit2_font))
      RL6_formattazione_colore(RL6_puntatore_colore_(RL3_tit2_colo))
      RL6_formattazione_dimensione(RL3_tit2_dime)
      ns = Trim(stringa)
      For i = 0 To numerodiparincoda - 1
        ns = ns & "\par"
      Next
    Else
      ns = RL6_txt_posizione_(stringa, RL3_tit2_posi)
      For i = 0 To numerodiparincoda - 2
        ns = ns & vbNewLine
      Next
    End If
    RL3_pf1.WriteLine(ns)
  End Sub

  ''' <summary>
  ''' Body text is always non-bold and, in RTF, justified. In text mode it is written with Write, so
  ''' exactly numerodicambiparincoda line breaks follow it; with 0, the next output continues on the
  ''' same line.
  ''' </summary>
  Public Sub RL5_ins_testo(ByVal stringa As String, Optional ByVal numerodicambiparincoda As Integer = 1)
    Dim i As Integer
    ' The "tab" value is read from the raw string, before the inline segments are rewritten. When
    ' it is nonzero, the text-mode line is written unwrapped so that the indentation added by
    ' RL6_rtf_eccezioni_nucl_txt_ stays in place.
    Dim nposi As Integer = Val(VarBan.VarieBanali.estraistringadiretto_(stringa, "tab", "", 0, 0))
    Dim nstringa As String

    RL6_rtf_eccezioni_base(stringa)
    If (RL3_vari_tipo = 1) Then
      ' .rtf
      RL6_formattazione_grassetto(0)
      RL6_formattazione_posizione(2) 'justified
      RL6_formattazione_font(RL6_puntatore_font_(RL3_tesg_font))
      RL6_formattazione_colore(RL6_puntatore_colore_(RL3_tesg_colo))
      RL6_formattazione_dimensione(RL3_tesg_dime)
      nstringa = stringa
      For i = 0 To numerodicambiparincoda - 1
        nstringa = nstringa & "\par"
      Next
      RL3_pf1.WriteLine(nstringa)
    Else
      ' .txt
      If (nposi = 0) Then
        ' Lines longer than RL3_vari_nroc are split and padded here.
        nstringa = RL6_format_lungh_stringa_base_(stringa) 'si gestisce solo lo 0
      Else
        nstringa = stringa
      End If
      For i = 0 To numerodicambiparincoda - 1
        nstringa = nstringa & vbNewLine
      Next
      RL3_pf1.Write(nstringa)
    End If
  End Sub

  ''' <summary>
  ''' This saves the image as a JPEG in the temporary .jpg file, reads the bytes back and writes
  ''' them as hex inside a {\pict\jpegblip} group. If a width is given, the height keeps the aspect
  ''' ratio; otherwise, if a height is given, the width does; with neither, no size goal is written.
  ''' For example, an 800x600 image at 100 mm wide gives sizes of 212 and 159, so \picwgoal5670 and
  ''' \pichgoal is CInt(75*56.7), which is 4252.
  ''' </summary>
  Public Sub RL5_ins_immagine_da_pictureBox(ByVal pb1 As PictureBox, Optional ByVal larghezza_in_mm As Integer = -1, Optional ByVal altezza_in_mm As Integer = -1, _
                                            Optional ByVal posizione As Integer = -1, Optional ByVal parinfondo As Integer = 1)
    'parinfondo=0: non mettere .par senno ci ritroviamo le immagini attaccate troppo bene
    Dim ai_larg_immag_pixel As Integer = pb1.Image.Width / DA_MM_A_PIXEL
    Dim ai_alte_immag_pixel As Integer = pb1.Image.Height / DA_MM_A_PIXEL

    Dim Stream As IO.FileStream
    Dim bytes() As Byte
    Dim s2 As String

    Dim strdimensioni As String = "{\pict\jpegblip"

    Dim nomefile As String = RL5_nomefile_tmp_(2) '2=jpg

    ' Text mode writes nothing for an image.
    If (RL3_vari_tipo = 0) Then Exit Sub ' si può implementare anche per txt, ma ...
    ' This also updates the alignment cache, so later inserts see the new alignment.
    If (posizione <> -1) Then RL6_formattazione_posizione(posizione)
    If (larghezza_in_mm > 0) Then
      strdimensioni = strdimensioni & "\picwgoal" & CInt(larghezza_in_mm * DA_MM_A_TWIPS)
      strdimensioni = strdimensioni & "\pichgoal" & CInt(ai_alte_immag_pixel * larghezza_in_mm / ai_larg_immag_pixel * DA_MM_A_TWIPS)
    ElseIf (altezza_in_mm > 0) Then
      strdimensioni = strdimensioni & "\pichgoal" & CInt(altezza_in_mm * DA_MM_A_TWIPS)
      strdimensioni = strdimensioni & "\picwgoal" & CInt(ai_larg_immag_pixel * altezza_in_mm / ai_alte_immag_pixel * DA_MM_A_TWIPS)
    End If
    ' File.Create overwrites the temporary JPEG left by any earlier image.
    Stream = IO.File.Create(nomefile)
    Dim strg As String
    pb1.Image.Save(Stream, System.Drawing.Imaging.ImageFormat.Jpeg)
    Stream.Close()
    RL3_pf1.WriteLine(strdimensioni)
    bytes = My.Computer.FileSystem.ReadAllBytes(nomefile)
    For I1 As Integer = 0 To bytes.Length - 1
      ' Hex gives no leading zero, so a byte of 10 becomes "A" and is padded to "0A". Every byte
      ' is therefore written as exactly two digits, with no separators.
      strg = Hex(bytes(I1))
      If (strg.Length < 2) Then strg = "0" & strg
      RL3_pf1.Write(strg)
    Next
    If (parinfondo = 1) Then
      s2 = "}\par"
    Else
      s2 = "}"
    End If
    RL3_pf1.WriteLine(s2) 'finale ...
  End Sub

  ''' <summary>
  ''' Tables use the monospaced table style and are never bold. They are left-aligned unless
  ''' nongestirelaposizione is nonzero, in which case whatever alignment was last written stays in
  ''' effect. Text mode writes the string unwrapped.
  ''' </summary>
  Public Sub RL5_ins_tabella(ByVal stringa As String, Optional ByVal numerodicambiparincoda As Integer = 1, Optional ByVal nongestirelaposizione As Integer = 0)
    Dim i As Integer
    Dim nstringa As String

    RL6_rtf_eccezioni_base(stringa)
    If (RL3_vari_tipo = 1) Then
      ' .rtf
      RL6_formattazione_grassetto(0)
      If (nongestirelaposizione = 0) Then RL6_formattazione_posizione(0)
      RL6_formattazione_font(RL6_puntatore_font_(RL3_tabe_font))
      RL6_formattazione_colore(RL6_puntatore_colore_(RL3_tabe_colo))
      RL6_formattazione_dimensione(RL3_tabe_dime)
      nstringa = ""
      ' The string is not trimmed, so the leading spaces that align columns are kept.
      nstringa = nstringa & stringa
      For i = 0 To numerodicambiparincoda - 1
        nstringa = nstringa & "\par"
      Next
      RL3_pf1.WriteLine(nstringa)
    Else
      ' .txt
      nstringa = stringa
      For i = 0 To numerodicambiparincoda - 1
        nstringa = nstringa & vbNewLine
      Next
      RL3_pf1.Write(nstringa)
    End If
  End Sub

  ''' <summary>
  ''' Only centering is handled; every other position returns the string untouched. With nroc 80 and
  ''' a 9-character title, Space receives 35.5, which converts to 36 spaces. Titles longer than nroc
  ''' get no padding.
  ''' </summary>
  Private Function RL6_txt_posizione_(ByVal stringa As String, ByVal posizione As Integer) As String
    Dim ns As String
    If (posizione = 1) Then
      ns = Trim(stringa)
      If (RL3_vari_nroc > ns.Length) Then
        ns = Space((RL3_vari_nroc - ns.Length) / 2) & ns
      End If
    Else
      ns = stringa
    End If
    Return ns
  End Function

  ''' <summary>
  ''' This is a linear search that registers a colour the first time it is seen. When the table is
  ''' full, it shows a message and returns 0, so the text falls back to the first colour.
  ''' </summary>
  Private Function RL6_puntatore_colore_(ByVal colIntWin As Integer) As Integer
    Dim i As Integer
    For i = 0 To RL3_nrocolori - 1
      If (colIntWin = RL3_colore(i)) Then
        Return i
      End If
    Next
    If (RL3_nrocolori = NROMAXCOLORI) Then
      MsgBox("Raggiunto il numero massimo di colore.", MsgBoxStyle.Critical, "AGGIUNGI FONT")
      Return 0
    End If

    RL3_nrocolori = RL3_nrocolori + 1
    RL3_colore(RL3_nrocolori - 1) = colIntWin
    Return RL3_nrocolori - 1
  End Function

  ''' <summary>
  ''' This works the same way for fonts. When the table is full, index 0, the first registered font,
  ''' is returned.
  ''' </summary>
  Private Function RL6_puntatore_font_(ByVal stringafont As String) As Integer
    Dim i As Integer
    For i = 0 To RL3_nrofont - 1
      If (stringafont = RL3_nomefont(i)) Then
        Return i
      End If
    Next
    If (RL3_nrofont = NROMAXFONT) Then
      MsgBox("Raggiunto il numero massimo di font.", MsgBoxStyle.Critical, "AGGIUNGI FONT")
      Return 0
    End If

    RL3_nrofont = RL3_nrofont + 1
    RL3_nomefont(RL3_nrofont - 1) = stringafont
    Return RL3_nrofont - 1
  End Function
#Region "formattazioni"
#Region "formattazioni_base"
  Private Sub RL6_formattazione_posizione(ByVal posizionetesto As Integer)
    Dim rr1 As String
    If (posizionetesto <> RL3_formattazione_precedente_posizione) Then
      If (posizionetesto = 1) Then
        rr1 = "\qc" 'centrato
      ElseIf (posizionetesto = 0) Then
        rr1 = "\ql" 'sx
      ElseIf (posizionetesto = 2) Then
        rr1 = "\qj" 'giustificato
      Else
        rr1 = "\qr" 'destra
      End If
      ' Writing each control word on its own line ends the word without adding a space to the
      ' document text.
      RL3_pf1.WriteLine(rr1)
      RL3_formattazione_precedente_posizione = posizionetesto
    End If
  End Sub

  ''' <summary>
  ''' Only the value 1 turns bold on; every other value writes \b0.
  ''' </summary>
  Private Sub RL6_formattazione_grassetto(ByVal attivagrassetto As Integer)
    Dim rr1 As String
    If (attivagrassetto <> RL3_formattazione_precedente_grassetto) Then
      If (attivagrassetto = 1) Then
        rr1 = "\b"
      Else
        rr1 = "\b0"
      End If
      RL3_pf1.WriteLine(rr1)
      RL3_formattazione_precedente_grassetto = attivagrassetto
    End If
  End Sub

  Private Sub RL6_formattazione_font(ByVal numerofont As Integer)
    Dim rr1 As String
    If (numerofont <> RL3_formattazione_precedente_font) Then
      rr1 = "\f" & numerofont
      RL3_pf1.WriteLine(rr1)
      RL3_formattazione_precedente_font = numerofont
    End If
  End Sub

  Private Sub RL6_formattazione_colore(ByVal numerocolore As Integer)
    Dim rr1 As String
    If (numerocolore <> RL3_formattazione_precedente_colore) Then
      rr1 = "\cf" & numerocolore
      RL3_pf1.WriteLine(rr1)
      RL3_formattazione_precedente_colore = numerocolore
    End If
  End Sub

  Private Sub RL6_formattazione_dimensione(ByVal dimensione As Integer)
    Dim rr1 As String
    If (dimensione <> RL3_formattazione_precedente_dimensione) Then
      ' The size is in half-points, so a dimension of 18 is 9 pt.
      rr1 = "\fs" & dimensione
      RL3_pf1.WriteLine(rr1)
      RL3_formattazione_precedente_dimensione = dimensione
    End If
  End Sub
#End Region

  ''' <summary>
  ''' In RTF this opens a group with a tab stop in twips, so 30 mm writes "{\tx1701".
  ''' RL5_ins_impostatab_fine must close it. In text mode it only changes the width used for
  ''' "elenco" and "tab" padding.
  ''' </summary>
  Public Sub RL5_ins_impostatab_inizio(ByVal rtf_tablungh As Integer, ByVal txt_tablungh As Integer)
    If (RL3_vari_tipo = 0) Then
      ' .txt
      RL3_vari_txt_tablungh = txt_tablungh
    Else
      ' .rtf
      RL3_pf1.WriteLine("{\tx" & CInt(rtf_tablungh * DA_MM_A_TWIPS))
    End If
  End Sub

  Public Sub RL5_ins_impostatab_fine()
    If (RL3_vari_tipo = 0) Then
      ' .txt
      RL3_vari_txt_tablungh = RL3_vari_txt_tablungh_default
    Else
      ' .rtf
      RL3_pf1.WriteLine("}")
    End If
  End Sub

  ''' <summary>
  ''' In RTF each break is a \par, and in text mode each break is an empty line.
  ''' </summary>
  Public Sub RL5_ins_cambioparagrafo(Optional ByVal numero As Integer = 1)
    Dim i As Integer
    For i = 0 To numero - 1
      If (RL3_vari_tipo = 1) Then
        ' .rtf
        RL3_pf1.WriteLine("\par")
      Else
        ' .txt
        RL3_pf1.WriteLine("")
      End If
    Next
  End Sub
  Public Sub RL5_ins_cambiolinea(Optional ByVal numero As Integer = 1)
    Dim i As Integer
    If (RL3_vari_tipo = 1) Then
      ' .rtf
      For i = 0 To numero - 1
        ' \line breaks the line without starting a new paragraph, so paragraph formatting carries
        ' over.
        RL3_pf1.WriteLine("\line")
      Next
    Else
      ' .txt
      For i = 0 To numero - 1
        RL3_pf1.WriteLine("")
      Next
    End If
  End Sub

#End Region 'formattazioni

#Region "eccezioni"
#Region "colore"
  ''' <summary>
  ''' This decodes the stored integer into its components, so RoyalBlue gives
  ''' "\red65\green105\blue225".
  ''' </summary>
  Private Function RL6_rtf_colore_rgb_(ByVal colIntWin As Integer) As String
    Dim rossoI, bluI, verdeI As Integer
    Dim ns As String
    rossoI = VarBan.VarieBanDrawing.ColWinDaIntero_(colIntWin).R
    verdeI = VarBan.VarieBanDrawing.ColWinDaIntero_(colIntWin).G
    bluI = VarBan.VarieBanDrawing.ColWinDaIntero_(colIntWin).B
    ns = "\red" & rossoI
    ns = ns & "\green" & verdeI
    ns = ns & "\blue" & bluI
    Return ns
  End Function
#End Region

#Region "cmd_assegnaz_valori"
  ''' <summary>
  ''' This replaces each "{...}" segment, braces included, with the text RL6_rtf_eccezioni_nucleo_
  ''' returns for its inner part. Segments do not nest, because a segment ends at the first "}"
  ''' after its "{". A "{" with no "}" after it stops the scan. For "ab{x}cd", pos0 is 3, pos1 is 5,
  ''' the inner text is "x", and the result is "ab" &amp; replacement &amp; "cd".
  ''' </summary>
  Private Sub RL6_rtf_eccezioni_base(ByRef stringa As String)
    Dim rr1 As String
    Dim pos0, pos1 As Integer

    'codici complessi personalizzati: fine stringa: }
    pos0 = InStr(stringa, "{") 'posiz aperturagraffe
    pos1 = 0
    While (pos0 <> 0)
      ' Right drops the first pos0 characters, so pos2 counts from just after the "{", and pos1
      ' becomes the absolute position of the "}".
      Dim pos2 As Integer = InStr(Right(stringa, stringa.Length - pos0), "}")
      If (pos2 = 0) Then Exit While
      pos1 = pos0 + pos2
      If (pos1 <= pos0) Then Exit Sub 'errori di DEBUG
      rr1 = Mid(stringa, pos0 + 1, pos1 - pos0 - 1)
      Dim rr2 As String = RL6_rtf_eccezioni_nucleo_(rr1, pos0)
      stringa = Left(stringa, pos0 - 1) & rr2 & Right(stringa, Len(stringa) - pos1)
      ' The next "{" is searched in the rewritten string, starting after the inserted text.
      Dim fineins As Integer = pos0 - 1 + rr2.Length
      ' Resuming after the inserted text keeps the "{" groups that the RTF rewrite itself emits
      ' from being scanned again.
      pos2 = InStr(Right(stringa, stringa.Length - fineins), "{")
      If (pos2 = 0) Then Exit While
      pos0 = fineins + pos2
    End While
  End Sub

  ''' <summary>
  ''' The escape replacements and the style group apply only when the segment has text. Bullet and
  ''' tab prefixes are added even when it does not. For example, the text "x" with bold=1 and tab=2
  ''' gives "\tab\tab {\b x}", and an empty text with tab=1 gives "\tab ".
  ''' </summary>
  Private Sub RL6_rtf_eccezioni_nucl_rtf_(ByVal strtot As String, ByRef strbase As String)
    Dim rr1, rr2 As String

    rr1 = ""
    If (strbase <> "") Then
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\\", "\", 0, 0, 0, 0)
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\a", "\u0945?", 0, 0, 0, 0) 'lettera greca alfa
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\t", "\u0964?", 0, 0, 0, 0) 'lettera greca tau
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\s", "\u0963?", 0, 0, 0, 0) 'lettera greca sigma
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\g", "\u0947?", 0, 0, 0, 0) 'lettera greca gamma
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\w", "\u0969?", 0, 0, 0, 0) 'lettera greca omega
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\b", "\u0946?", 0, 0, 0, 0) 'lettera greca beta
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\l", "\u0955?", 0, 0, 0, 0) 'lettera greca lambda
      VarBan.VarieBanali.sostituisci_stringa(strbase, "\r", "\u0961?", 0, 0, 0, 0) 'lettera greca rho
      ' If no style flag is set, rr1 stays "{", which has length 1, and no group is wrapped around
      ' the text.
      rr1 = "{" 'aumentare questo legame
      If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "bold", "", 0, 0)) = 1) Then rr1 = rr1 & "\b"
      If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "corsivo", "", 0, 0)) = 1) Then rr1 = rr1 & "\i"
      If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "pedice", "", 0, 0)) = 1) Then rr1 = rr1 & "\sub"
      If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "apice", "", 0, 0)) = 1) Then rr1 = rr1 & "\super"
    End If

    rr2 = "" 'questo non va aumentando mai.
    If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "elenco", "", 0, 0)) = 1) Then rr2 = rr2 & "\bullet\tab"
    Dim tabb As Integer = CInt(Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "tab", "", 0, 0)))
    If (tabb <> 0) Then
      For i = 0 To tabb - 1
        rr2 = rr2 & "\tab"
      Next
    End If
    'chiusura
    If (rr1.Length > 1) Then strbase = rr1 & " " & strbase & "}"
    If (rr2.Length > 1) Then strbase = rr2 & " " & strbase
  End Sub

  ''' <summary>
  ''' The bullet becomes "-" padded to one tab width, so a width of 8 gives "-" plus 7 spaces. Tabs
  ''' pad to a stop counted from the start of the line, minus the characters before the "{". For
  ''' example, tab=2, width 8 and "{" at position 5 give 16-4 = 12 spaces, and the count never goes
  ''' below 0.
  ''' </summary>
  Private Sub RL6_rtf_eccezioni_nucl_txt_(ByVal strtot As String, ByRef strbase As String, ByVal posizioneaperturagraffa As Integer)
    Dim rr1, rr2 As String
    Dim tabb As Integer

    rr1 = ""
    If (Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "elenco", "", 0, 0)) = 1) Then strbase = "-" & Space(RL3_vari_txt_tablungh - 1) & strbase
    tabb = CInt(Val(VarBan.VarieBanali.estraistringadiretto_(strtot, "tab", "", 0, 0)))
    If (tabb > 0) Then
      tabb = Math.Max((tabb * RL3_vari_txt_tablungh) - (posizioneaperturagraffa - 1), 0)
      strbase = Space(tabb) & strbase
    End If
  End Sub
#Region "eccezioni_nucleo"
  ''' <summary>
  ''' In RTF this takes the "rtf" value, falling back to "txt" when that is empty; text mode always
  ''' uses "txt". The rewritten text replaces the whole segment.
  ''' </summary>
  Private Function RL6_rtf_eccezioni_nucleo_(ByVal str1 As String, ByVal posizioneaperturagraffa As Integer) As String
    Dim strbase As String = ""

    Dim str2 As String = ""
    Dim str3 As String = ""
    If (RL3_vari_tipo = 1) Then strbase = VarBan.VarieBanali.estraistringadiretto_(str1, "rtf", "", 0, 1)
    If (RL3_vari_tipo = 0 Or strbase = "") Then strbase = VarBan.VarieBanali.estraistringadiretto_(str1, "txt", "", 0, 1)

    If (RL3_vari_tipo = 0) Then
      RL6_rtf_eccezioni_nucl_txt_(str1, strbase, posizioneaperturagraffa)
    Else
      RL6_rtf_eccezioni_nucl_rtf_(str1, strbase)
    End If
    Return strbase
  End Function
#End Region 'eccezioni_nucleo

#End Region

#Region "Suddivisione su più righe"
  ''' <summary>
  ''' A string that fits within RL3_vari_nroc after RTrim is returned as it is. Longer strings are
  ''' split into pieces that are each justified and then joined with CRLF.
  ''' </summary>
  Private Function RL6_format_lungh_stringa_base_(ByVal stringa As String) As String
    Dim k As Integer
    Dim nrosudd As Integer
    ' This gives eleven slots. The splitter stops splitting after the tenth piece, so any
    ' remaining text stays in the last piece, however long it is.
    Dim strsudd(NROMAXFONT) As String
    Dim rrt As String

    rrt = ""
    stringa = RTrim(stringa)
    If (stringa.Length <= RL3_vari_nroc) Then Return stringa

    RL6_format_lungh_stringa_nucleo(stringa, nrosudd, strsudd)
    For k = 0 To nrosudd - 1
      rrt = rrt & strsudd(k)
      If (k < nrosudd - 1) Then rrt = rrt & vbCrLf
    Next
    Return rrt
  End Function

#Region "Nucleo"
  ''' <summary>
  ''' Every piece is justified, including the last one.
  ''' </summary>
  Private Sub RL6_format_lungh_stringa_nucleo(ByVal strini As String, ByRef nrosudd As Integer, ByVal strsudd() As String)
    Dim indire As Integer

    RL6_format_lungh_stringa_suddividi(strini, nrosudd, strsudd)
    For indire = 0 To nrosudd - 1
      RL6_format_lungh_stringa_giustifica(strsudd(indire))
    Next
  End Sub
#End Region

#Region "Funzioni comuni"
  ''' <summary>
  ''' This makes one pass that widens each single-space gap by one space, from the left, and stops
  ''' as soon as the length reaches RL3_vari_nroc. With nroc 10, "aa bb cc" becomes "aa  bb  cc".
  ''' </summary>
  Private Sub RL6_format_lungh_stringa_giustifica(ByRef stringa As String)
    Dim i, j As Integer
    Dim s As String

    i = 0
    j = 0
    While (i < stringa.Length)
      If (stringa.Length >= RL3_vari_nroc) Then Exit Sub
      i = i + 1
      s = Mid(stringa, i, 1)
      If (s = " ") Then
        If (j = 0) Then
          stringa = Left(stringa, i) & " " & Right(stringa, stringa.Length - i)
          j = 1
        End If
      Else
        j = 0
      End If
    End While
  End Sub

  ''' <summary>
  ''' ay tracks the last space at or before column nroc+1. At the first space beyond that column,
  ''' the text before ay becomes this piece, which is at most nroc characters, and the rest becomes
  ''' the next piece with a trailing space. With nroc 10, "aaaa bbbb cccc" splits into "aaaa bbbb"
  ''' and "cccc".
  ''' </summary>
  Private Sub RL6_format_lungh_stringa_suddividi(ByVal strini As String, ByRef nrosudd As Integer, ByVal strsudd() As String)
    Dim indire, inde2, ax, ay As Integer

    nrosudd = 1
    ' The trailing space makes sure every over-long piece has a space past the margin at which it
    ' can split.
    strsudd(0) = strini & " "
    indire = 0
    While (indire <= 9 AndAlso indire < nrosudd)
      If (strsudd(indire) Is Nothing OrElse strsudd(indire).Length <= RL3_vari_nroc) Then
        strsudd(indire) = Trim(strsudd(indire))
        ' A piece that is empty after trimming, such as one made only of spaces, is dropped from
        ' the count.
        If (strsudd(indire) = "") Then
          nrosudd = nrosudd - 1
          Exit Sub
        End If
        ' A piece that fits is always the newest one, so the splitting is finished.
        Exit While
      End If
      ay = 0
      For inde2 = 1 To strsudd(indire).Length
        If (Mid(strsudd(indire), inde2, 1) = " ") Then
          If (inde2 > RL3_vari_nroc + 1) Then
            'e' il primo spazio maggiore nroc stringa ?
            'dopo 30 caratteri sotto il bordo è un caso PATOLOGICO
            If (ay < RL3_vari_nroc - 30) Then
              nrosudd = 1
              strsudd(0) = strini
              Exit Sub
            End If
            nrosudd = nrosudd + 1
            strsudd(nrosudd - 1) = Trim(Right(strsudd(indire), strsudd(indire).Length - ay)) & " "
            strsudd(indire) = Left(strsudd(indire), ay - 1)
            Exit For
          Else
            ay = inde2
          End If
        End If
      Next inde2
      strsudd(indire) = RTrim(strsudd(indire))
      indire = indire + 1
    End While
  End Sub
#End Region 'Funzioni comuni
#End Region 'Suddivisione su più righe
#End Region 'eccezioni

End Class
