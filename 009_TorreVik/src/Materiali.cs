/*
 * Edits the project's material parameters (wall and foundation concrete, steel bars, stone,
 * tiebacks, environmental conditions) in a Windows Forms dialog backed by static fields on
 * Module1_mur. Load sets each numeric control's unit from the project's unit settings, fills the
 * type combos, selects the stored indices and refreshes both panels. Most handlers write the new
 * value straight into the matching static field. Some first recompute derived values through
 * Module1.CalcolaValoriCls, CalcolaValoriCls_fnd or CalcolaValoriAcc and then refresh the panels.
 * The m_eventoff flag is raised around every programmatic control update so those changes do not
 * re-enter the handlers.
 */
using System;
using System.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using System.Xml.Serialization;
using MideVan;

namespace TorreVik
{
    /// <summary>
    /// Maschera parametri materiali
    /// </summary>
    public partial class Materiali : System.Windows.Forms.Form
    {
        // === Form Events ===
        private void MaterialiEC_Load(object sender, System.EventArgs e)
        {
            // Raised for the whole load so that filling lists and setting SelectedIndex below do
            // not run the selection handlers, which would recompute derived values and overwrite
            // the stored ones before the form is shown.
            m_eventoff = true;

            // unità di misura da dati progetto
            c_cls_NTC_SLU_fck.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_SLU_fcd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_SLU_E.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_gamma.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.PesoSpecifico);
            c_cls_NTC_SLU_fck_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_SLU_fcd_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_SLU_E_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_cls_NTC_gamma_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.PesoSpecifico);

            c_acc_NTC_SLU_E.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_acc_NTC_SLU_fyk.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_acc_NTC_SLU_f1k.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_acc_NTC_SLU_fyd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_acc_NTC_SLU_fud.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);

            c_pie_NTC_SLU_fk.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_SLU_fvk0.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_SLU_E.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_gamma.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.PesoSpecifico);
            c_pie_NTC_SLU_fk_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_SLU_fvk0_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_SLU_E_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.Pressione);
            c_pie_NTC_gamma_fnd.NumIndiceUnita = Module1_mur.g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.PesoSpecifico);

            // Tipi di cls
            cb_cls_NTC_tipo.BeginUpdate();
            // The list is rebuilt from scratch, so its items match the enum exactly and are never
            // duplicated.
            cb_cls_NTC_tipo.Items.Clear();
            // Items are added in the order Enum.GetValues returns them (sorted by underlying
            // value), so a combo index is the position of a class in that array; for example the
            // third class gets index 2, which is the form MAT1_NTC_cls_tipoCls is stored in.
            Array nomi = Enum.GetValues(typeof(NorNTC14gen08.ClasseCLS));
            int c;
            // The loop runs from 0 to Length - 1 inclusive, one item per enum value; an empty enum
            // would add nothing.
            for (c = 0; c <= nomi.Length - 1; c++)
            {
                cb_cls_NTC_tipo.Items.Add(NorNTC14gen08.ClsNome((NorNTC14gen08.ClasseCLS)nomi.GetValue(c)));
            }
            cb_cls_NTC_tipo.EndUpdate();

            // Setting SelectedIndex on an empty ComboBox would throw, so the stored index is
            // applied only when items exist; it must also be below Items.Count.
            if (cb_cls_NTC_tipo.Items.Count > 0)
                cb_cls_NTC_tipo.SelectedIndex = Module1_mur.MAT1_NTC_cls_tipoCls;

            // Tipi di cls fondazione
            cb_cls_NTC_tipo_fnd.BeginUpdate();
            cb_cls_NTC_tipo_fnd.Items.Clear();
            // The foundation combo gets the same class list but keeps its own stored selection,
            // MAT1_NTC_cls_tipoCls_fnd.
            nomi = Enum.GetValues(typeof(NorNTC14gen08.ClasseCLS));
            for (c = 0; c <= nomi.Length - 1; c++)
            {
                cb_cls_NTC_tipo_fnd.Items.Add(NorNTC14gen08.ClsNome((NorNTC14gen08.ClasseCLS)nomi.GetValue(c)));
            }
            cb_cls_NTC_tipo_fnd.EndUpdate();

            if (cb_cls_NTC_tipo_fnd.Items.Count > 0)
                cb_cls_NTC_tipo_fnd.SelectedIndex = Module1_mur.MAT1_NTC_cls_tipoCls_fnd;


            // Tipi di acciaio
            cb_acc_NTC_tipo.BeginUpdate();
            cb_acc_NTC_tipo.Items.Clear();
            // Steel bar classes follow the same index-equals-position rule, stored in
            // MAT1_NTC_acc_tipoAcc.
            nomi = Enum.GetValues(typeof(NorNTC14gen08.ClasseBar));
            for (c = 0; c <= nomi.Length - 1; c++)
            {
                cb_acc_NTC_tipo.Items.Add(NorNTC14gen08.BarNome((NorNTC14gen08.ClasseBar)nomi.GetValue(c)));
            }
            cb_acc_NTC_tipo.EndUpdate();

            if (cb_acc_NTC_tipo.Items.Count > 0)
                cb_acc_NTC_tipo.SelectedIndex = Module1_mur.MAT1_NTC_acc_tipoAcc;

            // Condizioni ambientali
            cb_cond_amb.BeginUpdate();
            cb_cond_amb.Items.Clear();
            // The cast at the selection below and in cb_cond_amb_SelectedIndexChanged treats the
            // item index as the Cond_Amb value, so these three items must stay in the enum's value
            // order; localized text comes from lin_txt_ with the project language code.
            cb_cond_amb.Items.Add(Module1_mur.lin_txt_(Module1_mur.Cond_Amb.ordinario, Module1_mur.g_dp.CodiceLingua));
            cb_cond_amb.Items.Add(Module1_mur.lin_txt_(Module1_mur.Cond_Amb.aggressivo, Module1_mur.g_dp.CodiceLingua));
            cb_cond_amb.Items.Add(Module1_mur.lin_txt_(Module1_mur.Cond_Amb.molto_aggressivo, Module1_mur.g_dp.CodiceLingua));
            cb_cond_amb.EndUpdate();

            if (cb_cond_amb.Items.Count > 0)
                cb_cond_amb.SelectedIndex = (int)Module1_mur.MAT1_NTC_gen_CondAmb;

            // Both panels are refreshed from the stored values while handlers are still
            // suppressed.
            AggiornaControlli();
            AggiornaControlli_fnd();

            // Handlers are re-enabled only after every programmatic change is done; leaving the
            // flag raised would make the form ignore all user edits.
            m_eventoff = false;
        }

        // Cambio tipo 
        private void c_esg1_tipo_0_CheckedChanged(object sender, EventArgs e)
        {
            // Early return shared by the guarded handlers: any change made while m_eventoff is set
            // is treated as coming from the code, not the user.
            if (m_eventoff)
                return;

            // CheckedChanged fires for both the radio being checked and the one being unchecked;
            // only the newly checked one acts.
            if (c_esg1_tipo_0.Checked)
            {
                // Choosing this type removes nothing, so there is no confirmation prompt; the
                // panels are just refreshed for the new type.
                Module1_mur.ESG1_tipo = Module1_mur.Tipo_Muro.a_ca;
                m_eventoff = true;
                AggiornaControlli();
                AggiornaControlli_fnd();
                m_eventoff = false;
            }
        }
        /// <summary>
        /// Switching to masonry asks for confirmation, then clears the bars and turns off key,
        /// piles, tiebacks and the other dependent options before setting the type.
        /// </summary>
        private void c_esg1_tipo_1_CheckedChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            if (c_esg1_tipo_1.Checked)
            {
                string str = string.Empty;

                // The comparison ignores case, so "EN" also gets English text; every other
                // language code gets the Italian message.
                if (string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)
                {
                    str = "Note: This choice will disable the reinforcements, the piles, ";
                    str = str + Environment.NewLine;
                    str = str + "the tiebacks and the key that may be present.";
                    str = str + Environment.NewLine;
                    str = str + "Do you want to continue?";
                }
                else
                {
                    str = "Attenzione: questa scelta disattiverà le armature, i pali, ";
                    str = str + Environment.NewLine;
                    str = str + "i tiranti ed il dente eventualmente presenti.";
                    str = str + Environment.NewLine;
                    str = str + "Si desidera proseguire?";
                }

                // On No the change is undone. ESG1_tipo still holds the previous type because it
                // is only assigned after confirmation, so the matching radio is re-checked: tipo_2
                // for a_fusmur_fonca and tipo_0 otherwise. m_eventoff keeps that re-check from
                // showing another prompt.
                if (MessageBox.Show(str, Module1_mur.g_dp.TitoloProg,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) == DialogResult.No)
                {
                    m_eventoff = true;
                    if (Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_fusmur_fonca)
                    {
                        c_esg1_tipo_2.Checked = true;
                    }
                    else
                    {
                        c_esg1_tipo_0.Checked = true;
                    }
                    m_eventoff = false;
                    return;
                }

                // Setting the bar count to zero discards every reinforcement bar at once, without
                // removing them one by one as the other wall type does.
                Module1_mur.fe1_nrofor = 0;
                Module1_mur.ESG1_dent_si = false;
                Module1_mur.ESG1_pali_si = false;
                Module1_mur.ESG1_tirt_si = false;
                Module1_mur.fe_stf_si = false;
                Module1_mur.fe_atf_si = false;
                Module1_mur.fe_armT_si = false;
                Module1_mur.ESG1_magr_si = false;
                Module1_mur.MAT1_NTC_cls_usa_fnd = false;
                // The type is assigned only after all dependent flags are off, and
                // ImpostaFondazione runs after both are in place.
                Module1_mur.ESG1_tipo = Module1_mur.Tipo_Muro.a_muratura;
                Module1.ImpostaFondazione();

                // The refresh runs with handlers suppressed because setting control values would
                // otherwise fire the setters above.
                m_eventoff = true;
                AggiornaControlli();
                AggiornaControlli_fnd();
                m_eventoff = false;
            }
        }

        /// <summary>
        /// Switching to this type asks for confirmation, then keeps only the foundation bars and
        /// turns off tiebacks and the other options listed below. Unlike the masonry choice, it
        /// leaves the key and pile flags untouched.
        /// </summary>
        private void c_esg1_tipo_2_CheckedChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            if (c_esg1_tipo_2.Checked)
            {
                int c;
                string str = string.Empty;

                if (string.Compare(Module1_mur.g_dp.CodiceLingua, "en", true) == 0)
                {
                    str = "Note: This choice will disable the reinforcements, ";
                    str = str + Environment.NewLine;
                    str = str + "and the tiebacks that may be present.";
                    str = str + Environment.NewLine;
                    str = str + "Do you want to continue?";
                }
                else
                {
                    str = "Attenzione: questa scelta disattiverà le armature, ";
                    str = str + Environment.NewLine;
                    str = str + "ed i tiranti eventualmente presenti.";
                    str = str + Environment.NewLine;
                    str = str + "Si desidera proseguire?";
                }

                if (MessageBox.Show(str, Module1_mur.g_dp.TitoloProg,
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) == DialogResult.No)
                {
                    m_eventoff = true;
                    // Undo on No works as in the masonry handler: the previous type decides which
                    // radio is re-checked, here tipo_1 for a_muratura and tipo_0 otherwise.
                    if (Module1_mur.ESG1_tipo == Module1_mur.Tipo_Muro.a_muratura)
                    {
                        c_esg1_tipo_1.Checked = true;
                    }
                    else
                    {
                        c_esg1_tipo_0.Checked = true;
                    }
                    m_eventoff = false;
                    return;
                }

                // c advances only when a bar is kept. When a bar is removed, the same index is
                // checked again, so the loop depends on Elimina_Ferro reducing fe1_nrofor and
                // moving the next bar into slot c. For example, [A, ferrifond…, B] removes A,
                // keeps the foundation bar at 0, removes B, and ends with one bar.
                c = 0;
                while (c < Module1_mur.fe1_nrofor)
                {
                    // The match is a case-sensitive substring test: any bar whose type text
                    // contains "ferrifond" is kept.
                    if (!Module1_mur.fe1_tipfer[c].Contains("ferrifond"))
                    {
                        Module1.Elimina_Ferro(c);
                    }
                    else
                    {
                        c = c + 1;
                    }
                }

                // Unlike the masonry choice, fe_atf_si is left as it is here, and separate
                // foundation stone (MAT1_NTC_pie_usa_fnd) is also switched off.
                Module1_mur.ESG1_tirt_si = false;
                Module1_mur.fe_stf_si = false;
                Module1_mur.fe_armT_si = false;
                Module1_mur.ESG1_magr_si = false;
                Module1_mur.MAT1_NTC_cls_usa_fnd = false;
                Module1_mur.MAT1_NTC_pie_usa_fnd = false;
                Module1_mur.ESG1_tipo = Module1_mur.Tipo_Muro.a_fusmur_fonca;
                Module1.ImpostaFondazione();

                m_eventoff = true;
                AggiornaControlli();
                AggiornaControlli_fnd();
                m_eventoff = false;
            }
        }

        // === Parametri calcestruzzo ===
        private void cb_cls_EC_tipo_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            // The selected class index drives the recompute. Both panels are refreshed afterwards,
            // not just the wall panel.
            Module1.CalcolaValoriCls(cb_cls_NTC_tipo.SelectedIndex);
            m_eventoff = true;
            AggiornaControlli();
            AggiornaControlli_fnd();
            m_eventoff = false;
        }
        /// <summary>
        /// The new value is stored before the edit is accepted, so CalcolaValoriCls sees it. The
        /// recompute is called with 0 instead of a combo index, and only the wall panel is
        /// refreshed.
        /// </summary>
        private void c_cls_NTC_SLU_fck_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_fck = e.ValoreNuovo;
            Module1.CalcolaValoriCls(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
            e.ConsentiModifica = true;
        }
        /// <summary>
        /// The description is stored on every text change with no recompute.
        /// </summary>
        private void c_cls_NTC_descr_TextChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_descr = c_cls_NTC_descr.Text;
        }
        /// <summary>
        /// Unit weight is stored directly, with no recompute or refresh.
        /// </summary>
        private void c_cls_NTC_gamma_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_gamma = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        /// <summary>
        /// A change to this factor triggers the same recompute-and-refresh path as fck.
        /// </summary>
        private void c_cls_NTC_SLU_gammac_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_gammac = e.ValoreNuovo;
            Module1.CalcolaValoriCls(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
            e.ConsentiModifica = true;
        }
        /// <summary>
        /// The control named Rf writes the field MAT1_NTC_cls_alfacc and then recomputes like fck.
        /// </summary>
        private void c_cls_NTC_SLU_Rf_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_alfacc = e.ValoreNuovo;
            Module1.CalcolaValoriCls(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
            e.ConsentiModifica = true;
        }
        /// <summary>
        /// The modulus and the two strain limits below are plain setters with no recompute.
        /// </summary>
        private void c_cls_NTC_SLU_E_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_E = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_cls_NTC_SLU_epsilonC2_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_epsilonC2 = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_cls_NTC_SLU_epsilonCu2_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_epsilonCu2 = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        // parametri pietra
        private void c_pie_NTC_descr_TextChanged(object sender, EventArgs e)
        {
            // The stone parameters below are all plain setters: each stores the value and accepts
            // the edit, with no derived values or refresh.
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_descr = c_pie_NTC_descr.Text;
        }
        private void c_pie_NTC_SLU_fk_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_fk = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_fvk0_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_fvk0 = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_mu_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_mu = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_E_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_E = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_gamma_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gamma = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        private void c_pie_NTC_gammaM_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gammaM = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        private void c_pie_NTC_gammaMs_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gammaMs = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void cb_pie_usa_fnd_CheckedChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            // Toggling separate foundation stone changes only what the foundation panel shows, so
            // only that panel is refreshed.
            Module1_mur.MAT1_NTC_pie_usa_fnd = cb_pie_usa_fnd.Checked;
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }

        // === Parametri pietra fondazione ===
        private void c_pie_NTC_descr_fnd_TextChanged(object sender, EventArgs e)
        {
            // Foundation stone values mirror the wall stone setters but write the _fnd fields.
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_descr_fnd = c_pie_NTC_descr_fnd.Text;
        }
        private void c_pie_NTC_SLU_fk_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_fk_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_fvk0_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_fvk0_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_mu_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_mu_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_SLU_E_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_E_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_pie_NTC_gamma_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gamma_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        private void c_pie_NTC_gammaM_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gammaM_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        private void c_pie_NTC_gammaMs_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_pie_gammaMs_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        // === Parametri acciaio ===
        private void cb_acc_EC_tipo_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            // A new steel class recomputes from the selected index, but only the wall panel is
            // refreshed, unlike the concrete class change.
            Module1.CalcolaValoriAcc(cb_acc_NTC_tipo.SelectedIndex);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
        }
        private void c_acc_NTC_descr_TextChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_acc_descr = c_acc_NTC_descr.Text;
        }
        private void c_acc_NTC_SLU_E_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_acc_E = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_acc_NTC_SLU_fyk_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            // A change to fyk, ftk or gammaS stores the value and then recomputes the steel values
            // with argument 0 before refreshing the wall panel.
            Module1_mur.MAT1_NTC_acc_fyk = e.ValoreNuovo;
            e.ConsentiModifica = true;
            Module1.CalcolaValoriAcc(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
        }
        private void c_acc_NTC_SLU_f1k_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            // The control named f1k writes the field MAT1_NTC_acc_ftk.
            Module1_mur.MAT1_NTC_acc_ftk = e.ValoreNuovo;
            e.ConsentiModifica = true;
            Module1.CalcolaValoriAcc(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
        }
        private void c_acc_NTC_SLU_gammaS_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_acc_gammaS = e.ValoreNuovo;
            e.ConsentiModifica = true;
            Module1.CalcolaValoriAcc(0);
            m_eventoff = true;
            AggiornaControlli();
            m_eventoff = false;
        }
        private void c_acc_NTC_SLU_epsilonYd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            // The strain limits are stored without triggering a recompute.
            Module1_mur.MAT1_NTC_acc_epsilonYD = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_acc_NTC_SLU_epsilonUd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_acc_epsilonUD = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        /// <summary>
        /// uso calcestruzzo fondazione/fonda
        /// </summary>
        private void cb_cls_usa_fnd_CheckedChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            // Turning separate foundation concrete on or off refreshes only the foundation panel;
            // the masonry and foundation-type choices also force this flag off.
            Module1_mur.MAT1_NTC_cls_usa_fnd = cb_cls_usa_fnd.Checked;
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }

        // === Parametri calcestruzzo fodazione/fonda ===
        private void cb_cls_NTC_tipo_fnd_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            // Foundation concrete uses its own recompute, CalcolaValoriCls_fnd, and refreshes only
            // the foundation panel.
            Module1.CalcolaValoriCls_fnd(cb_cls_NTC_tipo_fnd.SelectedIndex);
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }

        private void c_cls_NTC_SLU_fck_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            // The foundation fck, gammac and alfacc handlers follow the wall pattern: store,
            // recompute with 0, then refresh with handlers suppressed.
            Module1_mur.MAT1_NTC_cls_fck_fnd = e.ValoreNuovo;
            Module1.CalcolaValoriCls_fnd(0);
            e.ConsentiModifica = true;
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }
        private void c_cls_NTC_descr_fnd_TextChanged(object sender, EventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_descr_fnd = c_cls_NTC_descr_fnd.Text;
        }
        private void c_cls_NTC_gamma_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_gamma_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_cls_NTC_SLU_gammac_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_gammac_fnd = e.ValoreNuovo;
            Module1.CalcolaValoriCls_fnd(0);
            e.ConsentiModifica = true;
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }
        private void c_cls_NTC_SLU_Rf_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_alfacc_fnd = e.ValoreNuovo;
            Module1.CalcolaValoriCls_fnd(0);
            e.ConsentiModifica = true;
            m_eventoff = true;
            AggiornaControlli_fnd();
            m_eventoff = false;
        }
        /// <summary>
        /// The foundation modulus and strain limits are plain setters.
        /// </summary>
        private void c_cls_NTC_SLU_E_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_E_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_cls_NTC_SLU_epsilonC2_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_epsilonC2_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }
        private void c_cls_NTC_SLU_epsilonCu2_fnd_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            if (m_eventoff)
                return;

            Module1_mur.MAT1_NTC_cls_epsilonCu2_fnd = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        // === Parametri tiranti ===
        private void c_tir_acc_Tmax_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            // This handler has no m_eventoff guard, so it acts even when the form sets the value
            // itself. It stores Tmax and fills six read-only values as fixed fractions of it, each
            // rounded to one decimal: Tmax 100 gives 100, 75, 70, 62.5, 60 and 50.
            Module1_mur.MAT1_NTC_tirt_Tmax = e.ValoreNuovo;
            c_rb_1.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 1.0, 1);
            c_rb_2.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 0.75, 1);
            c_rb_3.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 0.70, 1);
            c_rb_4.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 0.625, 1);
            c_rb_5.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 0.60, 1);
            c_rb_6.NumValore = Math.Round(Module1_mur.MAT1_NTC_tirt_Tmax * 0.50, 1);
            e.ConsentiModifica = true;
        }
        private void c_tir_acc_E_ISNumTextChanging(object sender, CtrNumero.ISNumTextChangingEventArgs e)
        {
            // Like Tmax, the tieback modulus has no m_eventoff guard.
            Module1_mur.MAT1_NTC_tirt_E = e.ValoreNuovo;
            e.ConsentiModifica = true;
        }

        // === Parametri dati generali ===
        private void cb_cond_amb_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The item index is cast straight to Cond_Amb, so the items added in Load must follow
            // the enum's value order. With no guard, this also runs when Load sets the index.
            Module1_mur.MAT1_NTC_gen_CondAmb = (Module1_mur.Cond_Amb)cb_cond_amb.SelectedIndex;
        }            
    }
}
