Partial Public NotInheritable Class GeoTerreno

	''' <summary>
	''' Riporta il terreno ai valori predefiniti, tutti non definiti: terreno sabbioso con pesi di
	''' volume 18 (secco) e 20 (saturo), un solo valore nullo per coesione, angolo di resistenza al
	''' taglio, resistenza non drenata e a compressione, OCR 1 e K0 di Jaky.
	''' </summary>
	Private Sub ImpostaPredefinito()
		m_nome = String.Empty : m_nome_def = False
		m_desc = String.Empty : m_desc_def = False
		m_tip = Geo.TipoTerreno.Terreno : m_tip_def = False
		m_cla = GeoClasseTerreno.ClasseSabbiaMedia : m_cla_def = False
		m_clr = GeoClasseRoccia.ClasseRocciaMediaResistenza : m_clr_def = False
		m_c = New Double(0) {} : m_c_def = False
		m_fi = New Double(0) {} : m_fi_def = False
		m_su = New Double(0) {} : m_su_def = False
		m_qum = New Double(0) {} : m_qum_def = False
		m_gd = 18.0 : m_gd_def = False
		m_gt = 20.0 : m_gt_def = False
		m_ocr = 1.0 : m_ocr_def = False
		m_e = 0.0 : m_e_def = False
		m_emin = 0.0 : m_emin_def = False
		m_emax = 0.0 : m_emax_def = False
		m_dr = 0.0 : m_dr_def = False
		m_d50 = 0.0 : m_d50_def = False
		m_fc = 0.0 : m_fc_def = False
		m_kid = 0.0 : m_kid_def = False
		m_ws = 0.0 : m_ws_def = False
		m_wp = 0.0 : m_wp_def = False
		m_wl = 0.0 : m_wl_def = False
		m_mode1 = 0.0 : m_mode1_def = False
		m_modg1 = 0.0 : m_modg1_def = False
		m_conu1 = 0.3 : m_conu1_def = False
		m_modeu = 0.0 : m_modeu_def = False
		m_modgu = 0.0 : m_modgu_def = False
		m_rqd = 1.0 : m_rqd_def = False
		m_ves = 0.0 : m_ves_def = False
		m_liq = False : m_liq_def = False
		m_mvmc = Geo.MCalMv.Coefficiente : m_mvmc_def = False
		m_mv0mv = 0.0 : m_mv0mv_def = False
		m_mv1rr = 0.0 : m_mv1rr_def = False
		m_mv1cr = 0.0 : m_mv1cr_def = False
		m_mv2cr = 0.0 : m_mv2cr_def = False
		m_mv2cc = 0.0 : m_mv2cc_def = False
		m_k0mc = Geo.MCalK0.JakyOCR : m_k0mc_def = False
		m_k00k0 = 0.5 : m_k00k0_def = False
		m_k01a = 0.5 : m_k01a_def = False
		m_k02a = 0.5 : m_k02a_def = False
	End Sub

End Class
