' Main form of the 3D viewer. At load time, if a "fileinp" argument names an existing file, it
' opens that .prt file, and the toolbar open button does the same for a file picked in a dialog.
' Both paths run the same steps: FileApri reads the file, the file name is stored, event_off is
' raised, the step list and checkboxes are refreshed, step 0 is redrawn and the camera is fitted
' isometrically, then event_off is cleared. Ridisegna3D rebuilds the scene by having Disegno3D
' fill a list of XnaElemento, emptying the scene and adding that list.
Option Strict Off
Option Explicit On
Imports MideVan
Imports MideVan03

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer controls declared WithEvents so the Handles clauses in this class can bind to their
    ''' events.
    ''' </summary>
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents bt_11 As System.Windows.Forms.Button
    Friend WithEvents bt_10 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalvaImmagineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ctr_dx As MideVan.CtrNumero
    Friend WithEvents ctr_dy As MideVan.CtrNumero
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents bt_conci_elim As System.Windows.Forms.Button
    Friend WithEvents cb_opz As System.Windows.Forms.CheckBox
    Friend WithEvents cb_render As System.Windows.Forms.CheckBox

    '**********************************************
    Private Sub Principale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fileprt As String = ""
        ' Default PR1_dx and PR1_dy are set before any argument is read, so they hold even when no
        ' file is given.
        PR1_dx = 500
        PR1_dy = 1000
        Dim arguments_commandline() As String
        arguments_commandline = Environment.GetCommandLineArgs()
        'eventualmente analizza gli  argomenti passati
        If arguments_commandline.Length > 1 Then
            ' Arguments split at spaces are joined again from index 1, so "fileinp=my" and
            ' "file.prt" become "fileinp=my file.prt".
            Dim st As String = arguments_commandline(1)
            Dim ii As Integer
            For ii = 2 To arguments_commandline.Length - 1
                st = st & " " & arguments_commandline(ii)
            Next
            ' A file is loaded only when the joined text has a "fileinp" key with "=" as
            ' separator; other arguments are ignored without a message.
            If EstraiStringaDaTesto(st, "fileinp", fileprt, "=") = True Then
                If System.IO.File.Exists(fileprt) = True Then
                    Dim result As String = ""
                    FileApri(fileprt, result)
                    g_dp.NomeFile = System.IO.Path.GetFileName(fileprt)
                    Me.Text = "IS_Paratie - " & g_dp.NomeFile
                    Me.Text = g_dp.IntestazioneProgramma
                    ' event_off stays raised while AggiornaValori changes the checkboxes and the
                    ' step selection, and while the scene is redrawn.
                    event_off = True
                    AggiornaValori()
                    Ridisegna3D(0)
                    ' The view is fitted only after the scene is rebuilt, so it frames the new
                    ' elements.
                    c_dirx.XnaVistaOttimizza(XnaBase.VistaStandard.Isometrica)
                    event_off = False
                Else
                    MessageBox.Show("Impossibile aprire: " & fileprt, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' FilterIndex 1 is the first filter, so the dialog opens showing only .prt files.
        OpenFileDialog1.Filter = "File IS_Paratie(*.prt)|*.prt|Tutti i file(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.DefaultExt = "prt"
        OpenFileDialog1.InitialDirectory = g_dp.DirLavoro
        OpenFileDialog1.FileName = "*.prt"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim result As String = ""
            FileApri(OpenFileDialog1.FileName, result)
            g_dp.NomeFile = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            Me.Text = "IS_Paratie - " & g_dp.NomeFile
            Me.Text = g_dp.IntestazioneProgramma
            event_off = True
            AggiornaValori()
            Ridisegna3D(0)
            c_dirx.XnaVistaOttimizza(XnaBase.VistaStandard.Isometrica)
            event_off = False
        End If
    End Sub
    Sub AggiornaValori()
        Dim ii As Integer
        cb_step.Items.Clear()
        ' There is one entry per step, in PR1_step_nome order, so the combo index matches the step
        ' index.
        For ii = 0 To PR1_step_num - 1
            cb_step.Items.Add(String.Format("{0}", PR1_step_nome(ii)))
        Next
        cb_car_Nastr.Checked = True
        cb_car_Unif.Checked = True
        cb_falda.Checked = True
        cb_punt.Checked = True
        cb_str_tr.Checked = True
        cb_tir.Checked = True
        cb_tir_lung.Checked = True
        cb_esc.Checked = True
        cb_vinP.Checked = True
        cb_ssm.Checked = True
        ' Every layer checkbox is switched on after a load except transparency, which is switched
        ' off.
        cb_par_trasp.Checked = False
        ' This needs PR1_step_num of at least 1, because index 0 must exist in the list just
        ' filled.
        cb_step.SelectedIndex = 0
    End Sub

    Sub Ridisegna3D(ByVal stp As Integer)
        Dim ls As New List(Of XnaElemento)
        Disegno3D(ls, stp)
        ' The scene is emptied before the new list is added, so elements from the previous step do
        ' not remain.
        c_dirx.XnaScenaSvuota(False)
        c_dirx.XnaScenaAggiungi(ls)
    End Sub

    Private Function Disegno3DConvertiColore(ByVal c As System.Drawing.Color) As Microsoft.Xna.Framework.Color
        ' Each channel is copied with alpha kept, so System.Drawing ARGB (128,255,0,0) becomes XNA
        ' RGBA (255,0,0,128).
        Dim res As New Microsoft.Xna.Framework.Color(CInt(c.R), CInt(c.G), CInt(c.B), CInt(c.A))
        Return res
    End Function

End Class
