/*
 * Finds, by iteration, the plane strain of a reinforced rectangular section that balances a given
 * axial force Norz and moment Momx, then fills a result set with strain and stress ranges for the
 * concrete and for the steel. Both methods share one scheme: a homogenized area and second moment
 * set the step sizes, an outer loop corrects the curvature defoy from the moment residual, and an
 * inner loop corrects the axial strain defox from the force residual. Each step recomputes the
 * section's reaction. One method uses a linear reaction with an allowable stress, the other a
 * limit-state reaction with nonlinear material laws. ris is changed only after convergence; after
 * 500 outer passes without it, the method returns false.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;

namespace MideVan
{
	/// <summary>
	///     Funzioni sulle sezioni.
	/// </summary>
	[StandardModule]
	public sealed class Sez
	{
		/// <summary>
		///     Calcola la deformazione piana di una sezione rettangolare armata soggetta a sforzo normale e momento
		///     e ne ricava deformazioni e tensioni con il metodo delle tensioni ammissibili.
		/// </summary>
		/// <param name="basx">Base rettangolo.</param>
		/// <param name="alty">Altezza rettangolo.</param>
		/// <param name="afer">Area ferri longitudinali.</param>
		/// <param name="cls">Parametri cls.</param>
		/// <param name="acc">Parametri acciaio.</param>
		/// <param name="Norz">Sforzo normale.</param>
		/// <param name="Momx">Momento attorno all' asse locale 0X.</param>
		/// <param name="ris">Risultati.</param>
		/// <returns>Vero se ha avuto successo.</returns>
		public static bool CalcolaDefoSezRettaTA(double basx, double alty, SdcInsAreeFerri afer, ISezVerMomNorClsTA cls, ISezVerMomNorBarreTA acc, double Norz, double Momx, SezInsRisVerMNTA ris)
		{
			double clsSigAmm = 0;
			double clsModulo = 0;
			cls.DatiVerMomNorTA(ref clsSigAmm, ref clsModulo);
			double accSigAmm = 0;
			double accModulo = 0;
			double coeffOmog = 0;
			acc.DatiVerMomNorTA(ref accSigAmm, ref accModulo, ref coeffOmog);
			// Bars are added to the gross rectangle weighted by coeffOmog: for a 30 by 50 section
			// with one bar of area 5 at y = 20 and coeffOmog 15, areaOmog = 1500 + 75 = 1575 and
			// momJ grows by 75 · 20² = 30000.
			double areaOmog = basx * alty;
			double momJ = G2d.MomJRettangolo(basx, alty);
			for (int k = 0; k < afer.Numero; k++)
			{
				double area = afer[k].Area;
				double y = afer[k].Y;
				areaOmog += area * coeffOmog;
				momJ += area * coeffOmog * y * y;
			}
			// Tolerances are one millionth of the allowable concrete stress times the homogenized
			// area for force, and times J/(alty/2), the moment giving that stress at the extreme
			// fibre, for moment.
			double tollNor = 0.000001 * clsSigAmm * areaOmog;
			double tollMom = 0.000001 * clsSigAmm * momJ / (0.5 * alty);
			double defox = 0;
			double defoy = 0;
			double norRea = 0;
			double momRea = 0;
			int i;
			int j;
			// Convergence needs both residuals under tolerance at the top of a pass; an inner loop
			// that runs out its 100 steps does not stop the outer one.
			for (j = 0; j < 500; j++)
			{
				// Steel is given a modulus of clsModulo · coeffOmog, so bar stiffness follows the
				// homogenization coefficient rather than accModulo.
				Sdc.CalcolaReazioneSezRettaTA(basx, alty, clsModulo, afer, clsModulo * coeffOmog, defox, defoy, ref norRea, ref momRea);
				if (Math.Abs(Norz - norRea) < tollNor & Math.Abs(Momx - momRea) < tollMom)
				{
					break;
				}
				// The residual moment divided by the homogenized bending stiffness gives the
				// curvature increment; the inner loop then rebalances the axial strain with this
				// curvature held fixed.
				defoy += (Momx - momRea) / (momJ * clsModulo);
				for (i = 0; i < 100; i++)
				{
					Sdc.CalcolaReazioneSezRettaTA(basx, alty, clsModulo, afer, clsModulo * coeffOmog, defox, defoy, ref norRea, ref momRea);
					if (Math.Abs(Norz - norRea) < tollNor)
					{
						break;
					}
					defox += (Norz - norRea) / (areaOmog * clsModulo);
				}
			}
			if (j >= 500)
			{
				return false;
			}
			SdcDefoPiana sdcDefoPiana = new SdcDefoPiana(defox, defoy, 0);
			ris.DefoSezione = sdcDefoPiana;
			SezRisVerMNTA risCls = new SezRisVerMNTA(cls.Nome)
			{
				TensioneAmmissibile = clsSigAmm
			};
			// Strains at the two extreme fibres; after the swap defo holds the smaller one and
			// tens, despite its name, the larger strain.
			double defo = sdcDefoPiana.Defo(0, 0.5 * alty);
			double tens = sdcDefoPiana.Defo(0, -(0.5 * alty));
			if (defo > tens)
			{
				Gen.Scambia<double>(ref defo, ref tens);
			}
			risCls.DefoMinima = defo;
			risCls.DefoMassima = tens;
			// Math.Min with 0 drops positive values, so concrete reports only negative stresses
			// and a fibre with positive strain gives 0.
			risCls.TensioneMinima = Math.Min(defo * clsModulo, 0);
			risCls.TensioneMassima = Math.Min(tens * clsModulo, 0);
			ris.Aggiungi(cls.Nome, risCls);
			SezRisVerMNTA risAcc = new SezRisVerMNTA(acc.Nome)
			{
				TensioneAmmissibile = accSigAmm
			};
			// Bar extremes start from whatever the SezRisVerMNTA constructor sets; with no bars
			// those starting values are what gets stored.
			for (int l = 0; l < afer.Numero; l++)
			{
				defo = sdcDefoPiana.Defo(0, afer[l].Y);
				// Same modulus as in the reaction call, clsModulo · coeffOmog, not accModulo.
				tens = defo * clsModulo * coeffOmog;
				if (defo > risAcc.DefoMassima)
				{
					risAcc.DefoMassima = defo;
				}
				if (defo < risAcc.DefoMinima)
				{
					risAcc.DefoMinima = defo;
				}
				if (tens > risAcc.TensioneMassima)
				{
					risAcc.TensioneMassima = tens;
				}
				if (tens < risAcc.TensioneMinima)
				{
					risAcc.TensioneMinima = tens;
				}
			}
			ris.Aggiungi(acc.Nome, risAcc);
			return true;
		}

		/// <summary>
		///     Calcola la deformazione piana di una sezione rettangolare armata soggetta a sforzo normale e momento
		///     e ne ricava deformazioni e tensioni con il metodo agli stati limite.
		/// </summary>
		/// <param name="basx">Base rettangolo.</param>
		/// <param name="alty">Altezza rettangolo.</param>
		/// <param name="afer">Area ferri longitudinali.</param>
		/// <param name="cls">Parametri cls.</param>
		/// <param name="acc">Parametri acciaio.</param>
		/// <param name="Norz">Sforzo normale.</param>
		/// <param name="Momx">Momento attorno all' asse locale 0X.</param>
		/// <param name="ris">Risultati.</param>
		/// <returns>Vero se ha avuto successo.</returns>
		public static bool CalcolaDefoSezRettaSLU(double basx, double alty, SdcInsAreeFerri afer, ISezVerMomNorClsSLU cls, ISezVerMomNorBarreSLU acc, double Norz, double Momx, SezInsRisVerMNSLU ris)
		{
			double clsEpsC2 = 0;
			double clsEpsCu = 0;
			double clsFcd = 0;
			double clsCoeff = 0;
			double clsModulo = 0;
			cls.DatiVerMomNorSLU(ref clsEpsC2, ref clsEpsCu, ref clsFcd, ref clsCoeff, ref clsModulo);
			double accFyd = 0;
			double accFtd = 0;
			double accEpsUd = 0;
			double accEpsYd = 0;
			double accModulo = 0;
			acc.DatiVerMomNorSLU(ref accFyd, ref accFtd, ref accEpsUd, ref accEpsYd, ref accModulo);
			double areaOmog = basx * alty;
			double momJ = G2d.MomJRettangolo(basx, alty);
			for (int k = 0; k < afer.Numero; k++)
			{
				double area = afer[k].Area;
				double y = afer[k].Y;
				// The ratio accModulo/clsModulo here only sizes the correction steps; the reaction
				// itself comes from the nonlinear laws inside CalcolaReazioneSezRettaSL.
				areaOmog += area * (accModulo / clsModulo);
				momJ += area * (accModulo / clsModulo) * y * y;
			}
			double tollNor = 0.000001 * clsFcd * areaOmog;
			double tollMom = 0.000001 * clsFcd * momJ / (0.5 * alty);
			double defox = 0;
			double defoy = 0;
			double norRea = 0;
			double momRea = 0;
			int i;
			int j;
			for (j = 0; j < 500; j++)
			{
				Sdc.CalcolaReazioneSezRettaSL(basx, alty, clsEpsC2, clsEpsCu, clsFcd, clsCoeff, afer, accFyd, accEpsUd, accFtd, accEpsYd, defox, defoy, ref norRea, ref momRea);
				if (Math.Abs(Norz - norRea) < tollNor & Math.Abs(Momx - momRea) < tollMom)
				{
					break;
				}
				defoy += (Momx - momRea) / (momJ * clsModulo);
				for (i = 0; i < 100; i++)
				{
					Sdc.CalcolaReazioneSezRettaSL(basx, alty, clsEpsC2, clsEpsCu, clsFcd, clsCoeff, afer, accFyd, accEpsUd, accFtd, accEpsYd, defox, defoy, ref norRea, ref momRea);
					if (Math.Abs(Norz - norRea) < tollNor)
					{
						break;
					}
					defox += (Norz - norRea) / (areaOmog * clsModulo);
				}
			}
			if (j >= 500)
			{
				return false;
			}
			SdcDefoPiana sdcDefoPiana = new SdcDefoPiana(defox, defoy, 0);
			ris.DefoSezione = sdcDefoPiana;
			// Concrete has only a compressive strain limit, -clsEpsCu; the positive limit is left
			// infinite and flagged as absent.
			SezRisVerMNSLU risCls = new SezRisVerMNSLU(cls.Nome)
			{
				DefoLimPositiva = double.PositiveInfinity,
				HaDefoLimPositiva = false,
				DefoLimNegativa = -clsEpsCu,
				HaDefoLimNegativa = true
			};
			double defo = sdcDefoPiana.Defo(0, 0.5 * alty);
			double tens = sdcDefoPiana.Defo(0, -(0.5 * alty));
			if (defo > tens)
			{
				Gen.Scambia<double>(ref defo, ref tens);
			}
			risCls.DefoMinima = defo;
			risCls.DefoMassima = tens;
			// Negating the values from CsdParaRettSigma reverses their order, hence the second
			// swap before storing minimum and maximum.
			defo = -Sdc.CsdParaRettSigma(defo, clsEpsC2, clsEpsCu, clsFcd, clsCoeff, true);
			tens = -Sdc.CsdParaRettSigma(tens, clsEpsC2, clsEpsCu, clsFcd, clsCoeff, true);
			if (defo > tens)
			{
				Gen.Scambia<double>(ref defo, ref tens);
			}
			risCls.TensioneMinima = defo;
			risCls.TensioneMassima = tens;
			ris.Aggiungi(cls.Nome, risCls);
			// Steel gets symmetric strain limits, plus and minus accEpsUd.
			SezRisVerMNSLU risAcc = new SezRisVerMNSLU(acc.Nome)
			{
				DefoLimPositiva = accEpsUd,
				HaDefoLimPositiva = true,
				DefoLimNegativa = -(accEpsUd),
				HaDefoLimNegativa = true
			};
			for (int l = 0; l < afer.Numero; l++)
			{
				defo = sdcDefoPiana.Defo(0, afer[l].Y);
				tens = Sdc.CsdBilatInclSigma(defo, accFyd, accEpsUd, accFtd, accEpsYd, true);
				if (defo > risAcc.DefoMassima)
				{
					risAcc.DefoMassima = defo;
				}
				if (defo < risAcc.DefoMinima)
				{
					risAcc.DefoMinima = defo;
				}
				if (tens > risAcc.TensioneMassima)
				{
					risAcc.TensioneMassima = tens;
				}
				if (tens < risAcc.TensioneMinima)
				{
					risAcc.TensioneMinima = tens;
				}
			}
			ris.Aggiungi(acc.Nome, risAcc);
			return true;
		}
	}
}
