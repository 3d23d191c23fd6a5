namespace TorreVik {
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    using MideVan;
    
    
    public partial class Materiali : Form {
        
        public void AggiornaControlli() {
            if ((Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_muratura)) {
                this.c_esg1_tipo_1.Checked = true;
                this.TabControl1.Enabled = false;
                this.Panel4.Enabled = false;
                this.Panel1.Enabled = false;
                this.Panel5.Enabled = false;

                this.TabControl2.Enabled = true;

                if (this.TabControl1.TabPages.Contains(this.TabPage2) == true) {
                    this.TabControl1.TabPages.Remove(this.TabPage2);
                }

                if (this.TabControl2.TabPages.Contains(this.TabPage4) == false) {
                    this.TabControl2.TabPages.Add(this.TabPage4);
                }
            }
            else if ((Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_fusmur_fonca)) {

                this.c_esg1_tipo_2.Checked = true;
                this.TabControl1.Enabled = true;
                this.Panel1.Enabled = false;
                this.Panel5.Enabled = false;
                this.TabControl2.Enabled = true;

                if (this.TabControl1.TabPages.Contains(this.TabPage2) == true) {
                    this.TabControl1.TabPages.Remove(this.TabPage2);
                }

                if (this.TabControl2.TabPages.Contains(this.TabPage4) == true) {
                    this.TabControl2.TabPages.Remove(this.TabPage4);
                }
            }
            else {
                this.c_esg1_tipo_0.Checked = true;
                this.TabControl1.Enabled = true;
                this.Panel4.Enabled = true;
                this.Panel1.Enabled = true;
                this.Panel5.Enabled = true;
                this.TabControl2.Enabled = false;

                if (this.TabControl1.TabPages.Contains(this.TabPage2) == false) {
                    this.TabControl1.TabPages.Add(this.TabPage2);
                }

                if (this.TabControl2.TabPages.Contains(this.TabPage4) == true) {
                    this.TabControl2.TabPages.Remove(this.TabPage4);
                }
            }

            /// CALCESTRUZZO
            if ((this.cb_cls_NTC_tipo.Items.Count > 0)) {
                this.cb_cls_NTC_tipo.SelectedIndex = Module1_mur.MAT1_NTC_cls_tipoCls;
            }
            this.c_cls_NTC_descr.Text = Module1_mur.MAT1_NTC_cls_descr;
            this.c_cls_NTC_gamma.NumValore = Module1_mur.MAT1_NTC_cls_gamma;
            this.c_cls_NTC_SLU_fck.NumValore = Module1_mur.MAT1_NTC_cls_fck;
            this.c_cls_NTC_SLU_gammac.NumValore = Module1_mur.MAT1_NTC_cls_gammac;
            this.c_cls_NTC_SLU_fcd.NumValore = Module1_mur.MAT1_NTC_cls_fcd;
            this.c_cls_NTC_SLU_E.NumValore = Module1_mur.MAT1_NTC_cls_E;
            this.c_cls_NTC_SLU_Rf.NumValore = Module1_mur.MAT1_NTC_cls_alfacc;
            this.c_cls_NTC_SLU_epsilonC2.NumValore = Module1_mur.MAT1_NTC_cls_epsilonC2;
            this.c_cls_NTC_SLU_epsilonCu2.NumValore = Module1_mur.MAT1_NTC_cls_epsilonCu2;

            if ((this.cb_cls_NTC_tipo.SelectedIndex == 0)) {
                this.c_cls_NTC_SLU_fck.NumReadOnly = false;
                this.c_cls_NTC_descr.Enabled = true;
                this.c_cls_NTC_gamma.NumReadOnly = false;
                this.c_cls_NTC_SLU_gammac.NumReadOnly = false;
                this.c_cls_NTC_SLU_Rf.NumReadOnly = false;
                this.c_cls_NTC_SLU_epsilonC2.NumReadOnly = false;
                this.c_cls_NTC_SLU_epsilonCu2.NumReadOnly = false;
            }
            else {
                this.c_cls_NTC_SLU_fck.NumReadOnly = true;
                this.c_cls_NTC_descr.Enabled = false;
                this.c_cls_NTC_gamma.NumReadOnly = true;
                this.c_cls_NTC_SLU_gammac.NumReadOnly = true;
                this.c_cls_NTC_SLU_Rf.NumReadOnly = true;
                this.c_cls_NTC_SLU_epsilonC2.NumReadOnly = true;
                this.c_cls_NTC_SLU_epsilonCu2.NumReadOnly = true;
            }

            /// MURATURA
            this.c_pie_NTC_descr.Text = Module1_mur.MAT1_NTC_pie_descr;
            this.c_pie_NTC_SLU_fk.NumValore = Module1_mur.MAT1_NTC_pie_fk;
            this.c_pie_NTC_SLU_fvk0.NumValore = Module1_mur.MAT1_NTC_pie_fvk0;
            this.c_pie_NTC_SLU_mu.NumValore = Module1_mur.MAT1_NTC_pie_mu;
            this.c_pie_NTC_SLU_E.NumValore = Module1_mur.MAT1_NTC_pie_E;
            this.c_pie_NTC_gamma.NumValore = Module1_mur.MAT1_NTC_pie_gamma;
            this.c_pie_NTC_gammaM.NumValore = Module1_mur.MAT1_NTC_pie_gammaM;
            this.c_pie_NTC_gammaMs.NumValore = Module1_mur.MAT1_NTC_pie_gammaMs;

            /// ACCIAIO
            this.c_acc_NTC_descr.Text = Module1_mur.MAT1_NTC_acc_descr;
            this.c_acc_NTC_SLU_E.NumValore = Module1_mur.MAT1_NTC_acc_E;
            this.c_acc_NTC_SLU_fyk.NumValore = Module1_mur.MAT1_NTC_acc_fyk;
            this.c_acc_NTC_SLU_f1k.NumValore = Module1_mur.MAT1_NTC_acc_ftk;
            this.c_acc_NTC_SLU_gammaS.NumValore = Module1_mur.MAT1_NTC_acc_gammaS;
            this.c_acc_NTC_SLU_epsilonYd.NumValore = Module1_mur.MAT1_NTC_acc_epsilonYD;
            this.c_acc_NTC_SLU_epsilonUd.NumValore = Module1_mur.MAT1_NTC_acc_epsilonUD;
            this.c_acc_NTC_SLU_fyd.NumValore = Module1_mur.MAT1_NTC_acc_fyd;
            this.c_acc_NTC_SLU_fud.NumValore = Module1_mur.MAT1_NTC_acc_fud;

            if ((this.cb_acc_NTC_tipo.SelectedIndex == 0)) {
                this.c_acc_NTC_descr.ReadOnly = false;
                this.c_acc_NTC_SLU_E.NumReadOnly = false;
                this.c_acc_NTC_SLU_fyk.NumReadOnly = false;
                this.c_acc_NTC_SLU_f1k.NumReadOnly = false;
                this.c_acc_NTC_SLU_gammaS.NumReadOnly = false;
                this.c_acc_NTC_SLU_epsilonYd.NumReadOnly = false;
                this.c_acc_NTC_SLU_epsilonUd.NumReadOnly = false;
            }
            else {
                this.c_acc_NTC_descr.ReadOnly = true;
                this.c_acc_NTC_SLU_E.NumReadOnly = true;
                this.c_acc_NTC_SLU_fyk.NumReadOnly = true;
                this.c_acc_NTC_SLU_f1k.NumReadOnly = true;
                this.c_acc_NTC_SLU_gammaS.NumReadOnly = true;
                this.c_acc_NTC_SLU_epsilonYd.NumReadOnly = true;
                this.c_acc_NTC_SLU_epsilonUd.NumReadOnly = true;
            }

            /// TIRANTI
            this.c_tir_acc_Tmax.NumValore = Module1_mur.MAT1_NTC_tirt_Tmax;
            double ind = Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind;

            if ((ind == 1)) {
                this.rb_1.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 1;
            }
            else if ((ind == 2)) {
                this.rb_2.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.75;
            }
            else if ((ind == 3)) {
                this.rb_3.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.7;
            }
            else if ((ind == 4)) {
                this.rb_4.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.625;
            }
            else if ((ind == 5)) {
                this.rb_5.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.6;
            }
            else if ((ind == 6)) {
                this.rb_6.Checked = true;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.5;
            }


            Module1_mur.MAT1_NTC_tirt_Tmax_usato = (Module1_mur.MAT1_NTC_tirt_Tmax * Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt);
            this.c_rb_1.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 1), 1);
            this.c_rb_2.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 0.75), 1);
            this.c_rb_3.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 0.7), 1);
            this.c_rb_4.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 0.625), 1);
            this.c_rb_5.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 0.6), 1);
            this.c_rb_6.NumValore = Math.Round((Module1_mur.MAT1_NTC_tirt_Tmax * 0.5), 1);
            this.c_tir_acc_E.NumValore = Module1_mur.MAT1_NTC_tirt_E;
        }
        
        public void AggiornaControlli_fnd() {
            this.cb_cls_usa_fnd.Checked = Module1_mur.MAT1_NTC_cls_usa_fnd;
            /// CALCESTRUZZO
            if ((this.cb_cls_NTC_tipo_fnd.Items.Count > 0)) {
                this.cb_cls_NTC_tipo_fnd.SelectedIndex = Module1_mur.MAT1_NTC_cls_tipoCls_fnd;
            }
            this.c_cls_NTC_descr_fnd.Text = Module1_mur.MAT1_NTC_cls_descr_fnd;
            this.c_cls_NTC_gamma_fnd.NumValore = Module1_mur.MAT1_NTC_cls_gamma_fnd;
            this.c_cls_NTC_SLU_fck_fnd.NumValore = Module1_mur.MAT1_NTC_cls_fck_fnd;
            this.c_cls_NTC_SLU_gammac_fnd.NumValore = Module1_mur.MAT1_NTC_cls_gammac_fnd;
            this.c_cls_NTC_SLU_fcd_fnd.NumValore = Module1_mur.MAT1_NTC_cls_fcd_fnd;
            this.c_cls_NTC_SLU_E_fnd.NumValore = Module1_mur.MAT1_NTC_cls_E_fnd;
            this.c_cls_NTC_SLU_Rf_fnd.NumValore = Module1_mur.MAT1_NTC_cls_alfacc_fnd;
            this.c_cls_NTC_SLU_epsilonC2_fnd.NumValore = Module1_mur.MAT1_NTC_cls_epsilonC2_fnd;
            this.c_cls_NTC_SLU_epsilonCu2_fnd.NumValore = Module1_mur.MAT1_NTC_cls_epsilonCu2_fnd;

            if ((this.cb_cls_NTC_tipo_fnd.SelectedIndex == 0)) {
                this.c_cls_NTC_SLU_fck_fnd.NumReadOnly = false;
                this.c_cls_NTC_descr_fnd.Enabled = true;
                this.c_cls_NTC_gamma_fnd.NumReadOnly = false;
                this.c_cls_NTC_SLU_gammac_fnd.NumReadOnly = false;
                this.c_cls_NTC_SLU_Rf_fnd.NumReadOnly = false;
                this.c_cls_NTC_SLU_epsilonC2_fnd.NumReadOnly = false;
                this.c_cls_NTC_SLU_epsilonCu2_fnd.NumReadOnly = false;
            }
            else {
                this.c_cls_NTC_SLU_fck_fnd.NumReadOnly = true;
                this.c_cls_NTC_descr_fnd.Enabled = false;
                this.c_cls_NTC_gamma_fnd.NumReadOnly = true;
                this.c_cls_NTC_SLU_gammac_fnd.NumReadOnly = true;
                this.c_cls_NTC_SLU_Rf_fnd.NumReadOnly = true;
                this.c_cls_NTC_SLU_epsilonC2_fnd.NumReadOnly = true;
                this.c_cls_NTC_SLU_epsilonCu2_fnd.NumReadOnly = true;
            }

            /// MURATURA
            this.cb_pie_usa_fnd.Checked = Module1_mur.MAT1_NTC_pie_usa_fnd;
            this.c_pie_NTC_descr_fnd.Text = Module1_mur.MAT1_NTC_pie_descr_fnd;
            this.c_pie_NTC_SLU_fk_fnd.NumValore = Module1_mur.MAT1_NTC_pie_fk_fnd;
            this.c_pie_NTC_SLU_fvk0_fnd.NumValore = Module1_mur.MAT1_NTC_pie_fvk0_fnd;
            this.c_pie_NTC_SLU_mu_fnd.NumValore = Module1_mur.MAT1_NTC_pie_mu_fnd;
            this.c_pie_NTC_SLU_E_fnd.NumValore = Module1_mur.MAT1_NTC_pie_E_fnd;
            this.c_pie_NTC_gamma_fnd.NumValore = Module1_mur.MAT1_NTC_pie_gamma_fnd;
            this.c_pie_NTC_gammaM_fnd.NumValore = Module1_mur.MAT1_NTC_pie_gammaM_fnd;
            this.c_pie_NTC_gammaMs_fnd.NumValore = Module1_mur.MAT1_NTC_pie_gammaMs_fnd;


            this.Panel3.Enabled = Module1_mur.MAT1_NTC_cls_usa_fnd;
            if ((Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_muratura)
                        || (Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_fusmur_fonca)) {

                if ((string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)) {
                    this.TabPage2.Text = "Concrete FOOTING  ";
                    this.TabPage1.Text = "Concrete";
                    this.Label94.Text = "- CONCRETE -";
                }
                else {
                    this.TabPage2.Text = "Calcestruzzo FONDAZIONE  ";
                    this.TabPage1.Text = "Calcestruzzo";
                    this.Label94.Text = "- CALCESTRUZZO -";
                }
            }
            else {
                if ((string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)) {
                    this.TabPage1.Text = "Concrete STEM";

                    if ((Module1_mur.MAT1_NTC_cls_usa_fnd == true)) {
                        this.TabPage2.Text = "CONCRETE footing *";
                        this.Label94.Text = "- CONCRETE stem -";
                    }
                    else {
                        this.TabPage2.Text = "Concrete FOOTING  ";
                        this.Label94.Text = "- CONCRETE -";
                    }
                }
                else {
                    this.TabPage1.Text = "Calcestruzzo FUSTO";

                    if ((Module1_mur.MAT1_NTC_cls_usa_fnd == true)) {
                        this.TabPage2.Text = "CALCESTRUZZO fondazione *";
                        this.Label94.Text = "- CALCESTRUZZO fusto -";
                    }
                    else {
                        this.TabPage2.Text = "Calcestruzzo FONDAZIONE  ";
                        this.Label94.Text = "- CALCESTRUZZO -";
                    }
                }
            }


            this.Panel8.Enabled = Module1_mur.MAT1_NTC_pie_usa_fnd;
            if ((Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_ca)
                        || (Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_fusmur_fonca)) {
                if ((string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)) {
                    this.TabPage4.Text = "Masonry FOOTING  ";
                    this.TabPage3.Text = "Masonry";
                    this.Label26.Text = "- MASONRY -";
                }
                else {
                    this.TabPage4.Text = "Muratura FONDAZIONE  ";
                    this.TabPage3.Text = "Muratura";
                    this.Label26.Text = "- MURATURA -";
                }
            }
            else {
                if ((string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)) {
                    this.TabPage3.Text = "Masonry STEM";

                    if ((Module1_mur.MAT1_NTC_pie_usa_fnd == true)) {
                        this.TabPage4.Text = "Masonry FOOTING *";
                        this.Label26.Text = "- MASONRY stem -";
                    }
                    else {
                        this.TabPage4.Text = "Masonry FOOTING  ";
                        this.Label26.Text = "- MASONRY -";
                    }
                }
                else {
                    this.TabPage3.Text = "Muratura FUSTO";

                    if ((Module1_mur.MAT1_NTC_pie_usa_fnd == true)) {
                        this.TabPage4.Text = "Muratura FONDAZIONE *";
                        this.Label26.Text = "- MURATURA fusto -";
                    }
                    else {
                        this.TabPage4.Text = "Muratura FONDAZIONE  ";
                        this.Label26.Text = "- MURATURA -";
                    }
                }

            }
        }
        
        private void btn_agg_da_matbase_Click(object sender, System.EventArgs e) {
            this.m_eventoff = true;

            try {
                Module1_mur.g_dp.LeggiPropMateriali();
                Module1.AssegnaValoriCls(Module1_mur.g_dp.PropMateriali.CaCls);
                Module1.AssegnaValoriCls_fnd(Module1_mur.g_dp.PropMateriali.CaCls);

                Module1.AssegnaValoriAcc(Module1_mur.g_dp.PropMateriali.CaAcciaio);

                Module1.AssegnaValoriMuratura();
                Module1.AssegnaValoriMuratura_fnd();

                this.AggiornaControlli();
                this.AggiornaControlli_fnd();
            } catch (System.Exception ex) {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }

            this.m_eventoff = false;
        }
        
        private void btn_mat_EC_confEsci_Click(object sender, System.EventArgs e) {
            if ((this.rb_1.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 1;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 1;

            }
            else if ((this.rb_2.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.75;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 2;

            }
            else if ((this.rb_3.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.7;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 3;

            }
            else if ((this.rb_4.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.625;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 4;

            }
            else if ((this.rb_5.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.6;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 5;

            }
            else if ((this.rb_6.Checked == true)) {
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt = 0.5;
                Module1_mur.MAT1_NTC_tirt_Tmax_usato_ind = 6;
            }

            Module1_mur.MAT1_NTC_tirt_Tmax_usato = (Module1_mur.MAT1_NTC_tirt_Tmax * Module1_mur.MAT1_NTC_tirt_Tmax_usato_molt);

            this.Close();
        }
    }
}
