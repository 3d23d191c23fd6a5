/*
 * Builds the materials dialog in code. The top bar holds the three wall-type radio buttons and the
 * environment-condition list, and the bottom bar holds the two buttons. The split body carries
 * concrete, steel and tie-rod fields in its left tabs and shaft and foundation masonry in its
 * right tabs. Tabella and Riga lay each field out as a label-and-control row in a two-column
 * table, and Numero, Testo and Lista attach each change handler as the control is created. Load is
 * wired last, after every field exists.
 */
namespace TorreVik
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using MideVan;

    /// <summary>
    /// Controlli del dialogo dei materiali: tipo di muro, calcestruzzo del fusto e della
    /// fondazione, acciaio e tiranti, muratura del fusto e della fondazione, condizioni ambientali.
    /// </summary>
    public partial class Materiali
    {
        private bool m_eventoff;

        internal RadioButton c_esg1_tipo_0, c_esg1_tipo_1, c_esg1_tipo_2;
        internal ComboBox cb_cond_amb;
        internal TabControl TabControl1, TabControl2;
        internal TabPage TabPage1, TabPage2, TabPage3, TabPage4;
        internal Panel Panel1, Panel3, Panel4, Panel5, Panel8;
        internal Label Label26, Label94;

        internal ComboBox cb_cls_NTC_tipo, cb_cls_NTC_tipo_fnd, cb_acc_NTC_tipo;
        internal TextBox c_cls_NTC_descr, c_cls_NTC_descr_fnd, c_acc_NTC_descr, c_pie_NTC_descr, c_pie_NTC_descr_fnd;
        internal CheckBox cb_cls_usa_fnd, cb_pie_usa_fnd;
        internal CtrNumero c_cls_NTC_gamma, c_cls_NTC_SLU_fck, c_cls_NTC_SLU_gammac, c_cls_NTC_SLU_fcd, c_cls_NTC_SLU_E,
            c_cls_NTC_SLU_Rf, c_cls_NTC_SLU_epsilonC2, c_cls_NTC_SLU_epsilonCu2;
        internal CtrNumero c_cls_NTC_gamma_fnd, c_cls_NTC_SLU_fck_fnd, c_cls_NTC_SLU_gammac_fnd, c_cls_NTC_SLU_fcd_fnd,
            c_cls_NTC_SLU_E_fnd, c_cls_NTC_SLU_Rf_fnd, c_cls_NTC_SLU_epsilonC2_fnd, c_cls_NTC_SLU_epsilonCu2_fnd;
        internal CtrNumero c_acc_NTC_SLU_E, c_acc_NTC_SLU_fyk, c_acc_NTC_SLU_f1k, c_acc_NTC_SLU_gammaS,
            c_acc_NTC_SLU_epsilonYd, c_acc_NTC_SLU_epsilonUd, c_acc_NTC_SLU_fyd, c_acc_NTC_SLU_fud;
        internal CtrNumero c_tir_acc_Tmax, c_tir_acc_E;
        internal RadioButton rb_1, rb_2, rb_3, rb_4, rb_5, rb_6;
        internal CtrNumero c_rb_1, c_rb_2, c_rb_3, c_rb_4, c_rb_5, c_rb_6;
        internal CtrNumero c_pie_NTC_SLU_fk, c_pie_NTC_SLU_fvk0, c_pie_NTC_SLU_mu, c_pie_NTC_SLU_E,
            c_pie_NTC_gamma, c_pie_NTC_gammaM, c_pie_NTC_gammaMs;
        internal CtrNumero c_pie_NTC_SLU_fk_fnd, c_pie_NTC_SLU_fvk0_fnd, c_pie_NTC_SLU_mu_fnd, c_pie_NTC_SLU_E_fnd,
            c_pie_NTC_gamma_fnd, c_pie_NTC_gammaM_fnd, c_pie_NTC_gammaMs_fnd;
        internal Button btn_agg_da_matbase, btn_mat_EC_confEsci;

        public Materiali()
        {
            InitializeComponent();
        }

        // Pannello a due colonne: etichetta e controllo.
        private static TableLayoutPanel Tabella(Control padre, DockStyle dock)
        {
            // AutoSize is on except for a Fill table. A Top-docked table grows with its rows,
            // while a Fill table takes its parent's space and scrolls. Both columns are a fixed
            // 170 pixels, which leaves room for the 150-pixel controls Riga creates.
            var t = new TableLayoutPanel { ColumnCount = 2, AutoScroll = true, Dock = dock, AutoSize = dock != DockStyle.Fill };
            t.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 170));
            t.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 170));
            padre.Controls.Add(t);
            return t;
        }

        private static T Riga<T>(TableLayoutPanel t, string etichetta, T c) where T : Control
        {
            // The label must go in before the control. With two columns the table fills its cells
            // in order, so each call makes one row with the label on the left and the control on
            // the right. Adding a lone control would shift every later pair.
            t.Controls.Add(new Label { Text = etichetta, AutoSize = true, Anchor = AnchorStyles.Left });
            c.Width = 150;
            t.Controls.Add(c);
            return c;
        }

        // La grandezza dà l'unità: il valore, nell'unità del programma, si mostra in quella che il
        // caricamento del dialogo sceglie dalle convenzioni del progetto.
        private static CtrNumero Numero(TableLayoutPanel t, string etichetta, CtrNumero.ISNumTextChangingEventHandler gestore, UMisGrandezza grandezza = null)
        {
            var c = Riga(t, etichetta, new CtrNumero());
            // A field with no quantity keeps the control's own unit handling. The read-only
            // results fcd, fyd and fud pass a null handler and get none.
            if (grandezza != null) c.NumGrandezza = grandezza;
            if (gestore != null) c.ISNumTextChanging += gestore;
            return c;
        }

        private static TextBox Testo(TableLayoutPanel t, string etichetta, EventHandler gestore)
        {
            var c = Riga(t, etichetta, new TextBox());
            c.TextChanged += gestore;
            return c;
        }

        private static ComboBox Lista(TableLayoutPanel t, string etichetta, EventHandler gestore)
        {
            var c = Riga(t, etichetta, new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList });
            c.SelectedIndexChanged += gestore;
            return c;
        }

        /// <summary>
        /// Top-docked controls show the last one added on top, so Label94 and Label26 are added
        /// after their panels in order to sit above them. The Fill split container is added before
        /// the two bars, so it takes only the space they leave. The six tie-rod ratios go into the
        /// table directly as button-and-box pairs, and each ratio appears only in its button text.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            Text = "Materiali";
            ClientSize = new Size(760, 600);
            StartPosition = FormStartPosition.CenterParent;

            // tipo di muro e condizioni ambientali
            var alto = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 34 };
            c_esg1_tipo_0 = new RadioButton { Text = "Muro in c.a.", AutoSize = true };
            c_esg1_tipo_1 = new RadioButton { Text = "Muro in muratura", AutoSize = true };
            c_esg1_tipo_2 = new RadioButton { Text = "Fusto in muratura, fondazione in c.a.", AutoSize = true };
            c_esg1_tipo_0.CheckedChanged += c_esg1_tipo_0_CheckedChanged;
            c_esg1_tipo_1.CheckedChanged += c_esg1_tipo_1_CheckedChanged;
            c_esg1_tipo_2.CheckedChanged += c_esg1_tipo_2_CheckedChanged;
            cb_cond_amb = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 150 };
            cb_cond_amb.SelectedIndexChanged += cb_cond_amb_SelectedIndexChanged;
            alto.Controls.AddRange(new Control[] { c_esg1_tipo_0, c_esg1_tipo_1, c_esg1_tipo_2,
                new Label { Text = "Condizioni ambientali", AutoSize = true }, cb_cond_amb });

            // pulsanti
            var basso = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            btn_mat_EC_confEsci = new Button { Text = "Conferma ed esci", AutoSize = true };
            btn_agg_da_matbase = new Button { Text = "Ricarica dalla base materiali", AutoSize = true };
            btn_mat_EC_confEsci.Click += btn_mat_EC_confEsci_Click;
            btn_agg_da_matbase.Click += btn_agg_da_matbase_Click;
            basso.Controls.AddRange(new Control[] { btn_mat_EC_confEsci, btn_agg_da_matbase });

            var corpo = new SplitContainer { Dock = DockStyle.Fill, SplitterDistance = 380 };

            // calcestruzzo del fusto, acciaio e tiranti; calcestruzzo della fondazione
            TabControl1 = new TabControl { Dock = DockStyle.Fill };
            TabPage1 = new TabPage("Calcestruzzo") { AutoScroll = true };
            TabPage2 = new TabPage("Calcestruzzo FONDAZIONE") { AutoScroll = true };
            TabControl1.TabPages.AddRange(new[] { TabPage1, TabPage2 });
            Label94 = new Label { Text = "- CALCESTRUZZO -", Dock = DockStyle.Top, TextAlign = ContentAlignment.MiddleCenter };
            Panel3 = new Panel { Dock = DockStyle.Top, AutoSize = true };
            Panel1 = new Panel { Dock = DockStyle.Top, AutoSize = true };
            var usaf = new CheckBox { Text = "Calcestruzzo proprio della fondazione", AutoSize = true, Dock = DockStyle.Top };
            cb_cls_usa_fnd = usaf;
            cb_cls_usa_fnd.CheckedChanged += cb_cls_usa_fnd_CheckedChanged;
            TabPage2.Controls.Add(Panel3);
            TabPage2.Controls.Add(cb_cls_usa_fnd);
            Panel4 = new Panel { Dock = DockStyle.Top, AutoSize = true };
            Panel5 = new Panel { Dock = DockStyle.Top, AutoSize = true };
            TabPage1.Controls.Add(Panel4);
            TabPage1.Controls.Add(Panel5);
            TabPage1.Controls.Add(Panel1);
            TabPage1.Controls.Add(Label94);
            var t = Tabella(Panel1, DockStyle.Top);
            cb_cls_NTC_tipo = Lista(t, "Classe", cb_cls_EC_tipo_SelectedIndexChanged);
            c_cls_NTC_descr = Testo(t, "Descrizione", c_cls_NTC_descr_TextChanged);
            c_cls_NTC_gamma = Numero(t, "Peso specifico", c_cls_NTC_gamma_ISNumTextChanging, UMisGrandezza.PesoDiVolume);
            c_cls_NTC_SLU_fck = Numero(t, "fck", c_cls_NTC_SLU_fck_ISNumTextChanging, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_gammac = Numero(t, "gamma c", c_cls_NTC_SLU_gammac_ISNumTextChanging);
            c_cls_NTC_SLU_fcd = Numero(t, "fcd", null, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_fcd.NumReadOnly = true;
            c_cls_NTC_SLU_E = Numero(t, "E", c_cls_NTC_SLU_E_ISNumTextChanging, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_Rf = Numero(t, "alfa cc", c_cls_NTC_SLU_Rf_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonC2 = Numero(t, "eps c2", c_cls_NTC_SLU_epsilonC2_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonC2.NumOpzioni.Decimali = 4;
            c_cls_NTC_SLU_epsilonCu2 = Numero(t, "eps cu2", c_cls_NTC_SLU_epsilonCu2_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonCu2.NumOpzioni.Decimali = 4;
            t = Tabella(Panel3, DockStyle.Top);
            cb_cls_NTC_tipo_fnd = Lista(t, "Classe (fondazione)", cb_cls_NTC_tipo_fnd_SelectedIndexChanged);
            c_cls_NTC_descr_fnd = Testo(t, "Descrizione", c_cls_NTC_descr_fnd_TextChanged);
            c_cls_NTC_gamma_fnd = Numero(t, "Peso specifico", c_cls_NTC_gamma_fnd_ISNumTextChanging, UMisGrandezza.PesoDiVolume);
            c_cls_NTC_SLU_fck_fnd = Numero(t, "fck", c_cls_NTC_SLU_fck_fnd_ISNumTextChanging, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_gammac_fnd = Numero(t, "gamma c", c_cls_NTC_SLU_gammac_fnd_ISNumTextChanging);
            c_cls_NTC_SLU_fcd_fnd = Numero(t, "fcd", null, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_fcd_fnd.NumReadOnly = true;
            c_cls_NTC_SLU_E_fnd = Numero(t, "E", c_cls_NTC_SLU_E_fnd_ISNumTextChanging, UMisGrandezza.Pressione);
            c_cls_NTC_SLU_Rf_fnd = Numero(t, "alfa cc", c_cls_NTC_SLU_Rf_fnd_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonC2_fnd = Numero(t, "eps c2", c_cls_NTC_SLU_epsilonC2_fnd_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonC2_fnd.NumOpzioni.Decimali = 4;
            c_cls_NTC_SLU_epsilonCu2_fnd = Numero(t, "eps cu2", c_cls_NTC_SLU_epsilonCu2_fnd_ISNumTextChanging);
            c_cls_NTC_SLU_epsilonCu2_fnd.NumOpzioni.Decimali = 4;

            t = Tabella(Panel5, DockStyle.Top);
            cb_acc_NTC_tipo = Lista(t, "Classe", cb_acc_EC_tipo_SelectedIndexChanged);
            c_acc_NTC_descr = Testo(t, "Descrizione", c_acc_NTC_descr_TextChanged);
            c_acc_NTC_SLU_E = Numero(t, "Es", c_acc_NTC_SLU_E_ISNumTextChanging, UMisGrandezza.Pressione);
            c_acc_NTC_SLU_fyk = Numero(t, "fyk", c_acc_NTC_SLU_fyk_ISNumTextChanging, UMisGrandezza.Pressione);
            c_acc_NTC_SLU_f1k = Numero(t, "ftk", c_acc_NTC_SLU_f1k_ISNumTextChanging, UMisGrandezza.Pressione);
            c_acc_NTC_SLU_gammaS = Numero(t, "gamma s", c_acc_NTC_SLU_gammaS_ISNumTextChanging);
            c_acc_NTC_SLU_epsilonYd = Numero(t, "eps yd", c_acc_NTC_SLU_epsilonYd_ISNumTextChanging);
            c_acc_NTC_SLU_epsilonYd.NumOpzioni.Decimali = 4;
            c_acc_NTC_SLU_epsilonUd = Numero(t, "eps ud", c_acc_NTC_SLU_epsilonUd_ISNumTextChanging);
            c_acc_NTC_SLU_epsilonUd.NumOpzioni.Decimali = 4;
            c_acc_NTC_SLU_fyd = Numero(t, "fyd", null, UMisGrandezza.Pressione);
            c_acc_NTC_SLU_fud = Numero(t, "fud", null, UMisGrandezza.Pressione);
            c_acc_NTC_SLU_fyd.NumReadOnly = true;
            c_acc_NTC_SLU_fud.NumReadOnly = true;
            t = Tabella(Panel4, DockStyle.Top);
            c_tir_acc_Tmax = Numero(t, "Tiranti: tensione massima", c_tir_acc_Tmax_ISNumTextChanging);
            c_tir_acc_E = Numero(t, "Tiranti: E", c_tir_acc_E_ISNumTextChanging);
            var rb = new RadioButton[6];
            var crb = new CtrNumero[6];
            string[] quote = { "1", "0.75", "0.70", "0.625", "0.60", "0.50" };
            for (int i = 0; i < 6; i++)
            {
                rb[i] = new RadioButton { Text = "Tmax x " + quote[i], AutoSize = true };
                crb[i] = new CtrNumero { NumReadOnly = true, Width = 150 };
                t.Controls.Add(rb[i]);
                t.Controls.Add(crb[i]);
            }
            rb_1 = rb[0]; rb_2 = rb[1]; rb_3 = rb[2]; rb_4 = rb[3]; rb_5 = rb[4]; rb_6 = rb[5];
            c_rb_1 = crb[0]; c_rb_2 = crb[1]; c_rb_3 = crb[2]; c_rb_4 = crb[3]; c_rb_5 = crb[4]; c_rb_6 = crb[5];

            // muratura del fusto e della fondazione
            TabControl2 = new TabControl { Dock = DockStyle.Fill };
            TabPage3 = new TabPage("Muratura") { AutoScroll = true };
            TabPage4 = new TabPage("Muratura FONDAZIONE") { AutoScroll = true };
            TabControl2.TabPages.AddRange(new[] { TabPage3, TabPage4 });
            Label26 = new Label { Text = "- MURATURA -", Dock = DockStyle.Top, TextAlign = ContentAlignment.MiddleCenter };
            var pm = new Panel { Dock = DockStyle.Top, AutoSize = true };
            TabPage3.Controls.Add(pm);
            TabPage3.Controls.Add(Label26);
            t = Tabella(pm, DockStyle.Top);
            c_pie_NTC_descr = Testo(t, "Descrizione", c_pie_NTC_descr_TextChanged);
            c_pie_NTC_SLU_fk = Numero(t, "fk", c_pie_NTC_SLU_fk_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_SLU_fvk0 = Numero(t, "fvk0", c_pie_NTC_SLU_fvk0_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_SLU_mu = Numero(t, "mu", c_pie_NTC_SLU_mu_ISNumTextChanging);
            c_pie_NTC_SLU_E = Numero(t, "E", c_pie_NTC_SLU_E_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_gamma = Numero(t, "Peso specifico", c_pie_NTC_gamma_ISNumTextChanging, UMisGrandezza.PesoDiVolume);
            c_pie_NTC_gammaM = Numero(t, "gamma M", c_pie_NTC_gammaM_ISNumTextChanging);
            c_pie_NTC_gammaMs = Numero(t, "gamma M (sisma)", c_pie_NTC_gammaMs_ISNumTextChanging);
            Panel8 = new Panel { Dock = DockStyle.Top, AutoSize = true };
            cb_pie_usa_fnd = new CheckBox { Text = "Muratura propria della fondazione", AutoSize = true, Dock = DockStyle.Top };
            cb_pie_usa_fnd.CheckedChanged += cb_pie_usa_fnd_CheckedChanged;
            TabPage4.Controls.Add(Panel8);
            TabPage4.Controls.Add(cb_pie_usa_fnd);
            t = Tabella(Panel8, DockStyle.Top);
            c_pie_NTC_descr_fnd = Testo(t, "Descrizione", c_pie_NTC_descr_fnd_TextChanged);
            c_pie_NTC_SLU_fk_fnd = Numero(t, "fk", c_pie_NTC_SLU_fk_fnd_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_SLU_fvk0_fnd = Numero(t, "fvk0", c_pie_NTC_SLU_fvk0_fnd_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_SLU_mu_fnd = Numero(t, "mu", c_pie_NTC_SLU_mu_fnd_ISNumTextChanging);
            c_pie_NTC_SLU_E_fnd = Numero(t, "E", c_pie_NTC_SLU_E_fnd_ISNumTextChanging, UMisGrandezza.Pressione);
            c_pie_NTC_gamma_fnd = Numero(t, "Peso specifico", c_pie_NTC_gamma_fnd_ISNumTextChanging, UMisGrandezza.PesoDiVolume);
            c_pie_NTC_gammaM_fnd = Numero(t, "gamma M", c_pie_NTC_gammaM_fnd_ISNumTextChanging);
            c_pie_NTC_gammaMs_fnd = Numero(t, "gamma M (sisma)", c_pie_NTC_gammaMs_fnd_ISNumTextChanging);

            corpo.Panel1.Controls.Add(TabControl1);
            corpo.Panel2.Controls.Add(TabControl2);
            Controls.Add(corpo);
            Controls.Add(basso);
            Controls.Add(alto);
            Load += MaterialiEC_Load;
            ResumeLayout(false);
        }
    }
}
