Imports MideVan
Imports p_cal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DlgNormaN08
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers bind through Handles clauses. Assigning another control to
    ''' the field moves those handlers to it, and assigning Nothing detaches them. Renaming a field
    ''' by hand leaves any Handles clause that names it unable to compile.
    ''' </summary>
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend fields are visible to every class in the same assembly, not only to this form, so
    ''' other code in the project can read or change these controls directly. Making one Private, or
    ''' renaming it, can break callers outside this class as well as any Handles clause that names
    ''' it.
    ''' </summary>
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    ''' <summary>
    ''' A GroupBox is a container. Setting its Enabled to False disables every control inside it,
    ''' and setting its Visible to False hides them all, without changing the children's own
    ''' settings. A child can then read Enabled as False even though nothing set that property on
    ''' the child itself.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A Label never takes focus. If its Text holds an ampersand and UseMnemonic is left True, Alt
    ''' with the marked letter moves focus to the next control in tab order. The TabIndex of the
    ''' label and of the box beside it therefore decides which control that shortcut reaches, and a
    ''' literal ampersand has to be written as two.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 and SelectedItem is Nothing while no item is chosen. Any read
    ''' of this combo, or of c_ambiente, c_cav_tip, c_perditeCome, c_clstra_classe and
    ''' c_clsget_classe, has to allow for that before a selection exists.
    ''' </summary>
    Friend WithEvents c_fer_tip As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents c_ambiente As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents c_labelcls_EseRaraComp_Sc As System.Windows.Forms.Label
    Friend WithEvents label54 As System.Windows.Forms.Label
    Friend WithEvents c_labelcls_EseQPComp_Sc As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged is raised whenever Checked changes, whether the user clicks the box or code
    ''' assigns the property. A handler bound through Handles therefore also runs while code loads
    ''' stored values into the form. It runs only on an actual change, so assigning the value the
    ''' box already holds raises nothing.
    ''' </summary>
    Friend WithEvents c_clstra_SpeMin5cm As System.Windows.Forms.CheckBox
    Friend WithEvents c_labelcls_InizComp_Sc As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents c_labelcav_fyk As System.Windows.Forms.Label
    Friend WithEvents c_cav_incl As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents c_cav_tip As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' CtrNumero is a type from the imported MideVan namespace, written here with its qualifier.
    ''' WithEvents on it exposes only the events that type declares, so any Handles clause for this
    ''' field depends on that type's members and not on those of the standard controls.
    ''' </summary>
    Friend WithEvents CtrNumero1 As MideVan.CtrNumero
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents c_perditeCome As System.Windows.Forms.ComboBox
    Friend WithEvents c_CtrGriPerdite As MideVan.CtrGriStringhe
    ''' <summary>
    ''' One ToolTip instance serves the whole form. The tip text for each control is attached to
    ''' this instance through SetToolTip, not stored on the control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents c_clstra_Ecome As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents c_fer_nute As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents labelN As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' Until code or the user sets it, Checked is False. With ThreeState on, the Indeterminate
    ''' state also reads as Checked True, so code that must tell three states apart has to read
    ''' CheckState instead.
    ''' </summary>
    Friend WithEvents c_rckvariabile As System.Windows.Forms.CheckBox
    Friend WithEvents c_clstra_EtaglioCome As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents c_labelcls_InizCom1_Sc As System.Windows.Forms.Label
    Friend WithEvents c_labelClG_EseQPComp_Sc As System.Windows.Forms.Label
    Friend WithEvents c_labelClG_EseRaraComp_Sc As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The numeric settings from here on are plain TextBox controls. Text is always a String and
    ''' the control accepts empty or non-numeric input, so any conversion to a number has to cope
    ''' with an empty or unparsable string.
    ''' </summary>
    Friend WithEvents c_clstra_rck As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Several TextBox fields from here on are followed by a Label whose name inserts label after
    ''' the c_ prefix, as with c_freq_wd and c_labelfreq_wd. The link is by name only: neither
    ''' declaration refers to the other, so renaming one field does not rename its partner.
    ''' </summary>
    Friend WithEvents c_freq_wd As System.Windows.Forms.TextBox
    Friend WithEvents c_labelfreq_wd As System.Windows.Forms.Label
    Friend WithEvents c_cls_fesFreqTraz_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_labelcls_fesFreqTraz_Sc As System.Windows.Forms.Label
    Friend WithEvents c_QP_wd As System.Windows.Forms.TextBox
    Friend WithEvents c_labelQP_wd As System.Windows.Forms.Label
    Friend WithEvents c_cls_fesQPTraz_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_labelcls_fesQPTraz_Sc As System.Windows.Forms.Label
    Friend WithEvents c_parzializzazione As System.Windows.Forms.CheckBox
    Friend WithEvents c_clstra_gc As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Converting these strings gives different results depending on the function used. CDbl and
    ''' Double.Parse follow the current culture's decimal separator and throw on text they cannot
    ''' read. Val always takes a period as the separator and stops at the first character it cannot
    ''' use, returning 0 if none can be read. Under a culture that uses a comma, "2,5" becomes 2.5
    ''' through CDbl, but Val("2,5") gives 2.
    ''' </summary>
    Friend WithEvents c_clstra_fck As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_fctm As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_fcd As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_fcm As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_Eauto As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_Eute As System.Windows.Forms.TextBox
    Friend WithEvents c_cls_EseQPComp_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_cls_EseRaraComp_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_cls_InizCom1_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_rckmol As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_EtaglioAuto As System.Windows.Forms.TextBox
    Friend WithEvents c_cls_InizComp_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_clstra_EtaglioUte As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextChanged is raised on every keystroke and also when code assigns Text, so a handler there
    ''' sees partial input such as "1." or an empty string in the middle of an edit. Validating and
    ''' Validated run only when focus leaves the box and the control receiving focus has
    ''' CausesValidation True, so they are where a complete value can be checked.
    ''' </summary>
    Friend WithEvents c_fer_fyk As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_gs As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_ftk As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents c_fer_k As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents c_fer_fyd As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_fud As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents c_fer_eud As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_eyd As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents c_fer_E As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_euk As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents c_fer_omogen As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This field is a Label even though it sits among TextBox fields. The user cannot edit a
    ''' Label's Text; only code can change it.
    ''' </summary>
    Friend WithEvents c_NOB450A As System.Windows.Forms.Label
    Friend WithEvents c_clsget_rck As System.Windows.Forms.TextBox
    Friend WithEvents c_clsget_E As System.Windows.Forms.TextBox
    Friend WithEvents c_ClG_EseRaraComp_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_ClG_EseQPComp_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_cav_gs As System.Windows.Forms.TextBox
    Friend WithEvents c_cav_fptk As System.Windows.Forms.TextBox
    Friend WithEvents c_cav_fyk As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents c_cav_fyd As System.Windows.Forms.TextBox
    Friend WithEvents c_fer_ftd As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents c_cav_E As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents c_cav_euk As System.Windows.Forms.TextBox
    Friend WithEvents c_cav_ftd As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents c_cav_eud As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents c_cav_fud As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents c_cav_eyd As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents c_fer_sRa As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents c_cav_sRa As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents c_cav_ssi As System.Windows.Forms.TextBox
    Friend WithEvents c_cav_svr As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents c_cav_ssm As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents c_coprinf As System.Windows.Forms.TextBox
    Friend WithEvents c_coprsup As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents c_fiFluage As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents c_epsCS As System.Windows.Forms.TextBox
    Friend WithEvents c_cadRilas As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents c_ro1000_cl1 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents c_clstra_ecu As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents c_clstra_ec2 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    ''' <summary>
    ''' Assigning SelectedIndex in code raises SelectedIndexChanged just as a user's choice does. A
    ''' value outside the range -1 to Items.Count - 1 throws ArgumentOutOfRangeException, so an
    ''' empty list accepts only -1. Restoring a saved index therefore has to happen after the list
    ''' is filled and has to check the count first.
    ''' </summary>
    Friend WithEvents c_clstra_classe As System.Windows.Forms.ComboBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents c_clsget_classe As System.Windows.Forms.ComboBox
    Friend WithEvents c_cls_fesInizRareTraz_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_labelcls_fesInizRareTraz_Sc As System.Windows.Forms.Label
    Friend WithEvents c_cls_fesRareTraz_Sc As System.Windows.Forms.TextBox
    Friend WithEvents c_labelcls_fesRareTraz_Sc As System.Windows.Forms.Label
    Friend WithEvents c_cav_csi As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents c_clstra_stff As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents c_cav_moltDc As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    ''' <summary>
    ''' These four keep the designer's default names and are declared in the order 1, 3, 4, 2.
    ''' Declaration order in this class has no effect on layout or tab order. Where a control
    ''' appears and when Tab reaches it depend only on its Location, Parent and TabIndex.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents c_cav_usaSvr As System.Windows.Forms.CheckBox
    Friend WithEvents c_classecavi2 As System.Windows.Forms.CheckBox
    Friend WithEvents c_ro1000_cl2 As System.Windows.Forms.TextBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents c_attivaRiduzEC2 As System.Windows.Forms.CheckBox
    Friend WithEvents c_ril_coefRid As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents c_clstra_fctd As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents c_clstra_fctk As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents c_anc_automatico As System.Windows.Forms.CheckBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    ''' <summary>
    ''' A single-line TextBox does not store a typed Enter as text; if the form has an AcceptButton,
    ''' Enter presses that button instead. MaxLength defaults to 32767 characters, so the box itself
    ''' puts no practical limit on the text that reaches a numeric conversion.
    ''' </summary>
    Friend WithEvents c_anc_lpt0 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These fields name Button, Label, TextBox and GroupBox without the System.Windows.Forms
    ''' prefix used above. They resolve through imports, so a type with one of those names in
    ''' MideVan or p_cal could change what they bind to or make the name ambiguous; the fully
    ''' qualified form is not affected by imports.
    ''' </summary>
    Friend WithEvents aiuto_tabClassi_c As Button
    Friend WithEvents Label114 As Label
    Friend WithEvents c_anc_fbpt As TextBox
    Friend WithEvents c_anc_fbpd As TextBox
    Friend WithEvents c_anc_lbpd As TextBox
    Friend WithEvents Label110 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents Label116 As Label
    Friend WithEvents c_anc_lpt2 As TextBox
    Friend WithEvents Label115 As Label
    Friend WithEvents c_anc_lpt1 As TextBox
    Friend WithEvents c_clsget_fctk As TextBox
    Friend WithEvents Label113 As Label
    Friend WithEvents c_clsget_fctd As TextBox
    Friend WithEvents Label112 As Label
    Friend WithEvents c_clsget_fcd As TextBox
    Friend WithEvents Label111 As Label
    Friend WithEvents c_clsget_fck As TextBox
    Friend WithEvents Label88 As Label
    ''' <summary>
    ''' A control placed inside a GroupBox takes its Location relative to the group box's client
    ''' area, not to the form. Moving a control to another container by hand keeps the same
    ''' coordinates but changes where it is drawn.
    ''' </summary>
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Label123 As Label
    Friend WithEvents Label122 As Label
    Friend WithEvents Label121 As Label
    Friend WithEvents Label118 As Label
    ''' <summary>
    ''' From here several fields use tb_ and ck_ prefixes instead of c_. The prefix means nothing to
    ''' the compiler; what each field holds is fixed only by its declared type, here TextBox or
    ''' CheckBox.
    ''' </summary>
    Friend WithEvents tb_tg2_Mz_trasl_tetavar As TextBox
    Friend WithEvents Label124 As Label
    ''' <summary>
    ''' When AutoCheck is True, a click toggles Checked first, which raises CheckedChanged, and then
    ''' Click is raised. Code that sets Checked raises only CheckedChanged, so a handler on Click
    ''' misses changes made from code.
    ''' </summary>
    Friend WithEvents ck_tg2_tetavariabile As CheckBox
    Friend WithEvents tb_tg2_scabrezza_mu As TextBox
    Friend WithEvents Label117 As Label
    Friend WithEvents tb_tg2_scabrezza_c As TextBox
    Friend WithEvents Label119 As Label
    Friend WithEvents tb_tg2_Mz_trasl_tetafis As TextBox
    ''' <summary>
    ''' A form shown with Show is disposed when it closes, along with every control in its Controls
    ''' tree. A form shown with ShowDialog is not disposed on close, so after ShowDialog returns
    ''' these fields still hold live controls whose values can be read until Dispose is called.
    ''' </summary>
    Friend WithEvents Label120 As Label

    ''' <summary>
    ''' A class-level Const with no access modifier is Private, so it is visible only inside
    ''' DlgNormaN08, in all of its partial files. The # suffix types the literal as Double, so
    ''' Integer operands combined with it give Double results and are not truncated. Its value is
    ''' substituted wherever it is used.
    ''' </summary>
    Const MOLEPS As Double = 100.0#
    ''' <summary>
    ''' Like any Boolean field, this starts as False until code in this class assigns it. It has no
    ''' locking, so it is reliable only when read and written on the thread that owns the form,
    ''' which is also where the control events run.
    ''' </summary>
    Private m_DisattivaEvento As Boolean
End Class
