using System;

namespace MideVan
{
    /// <summary>
    /// Funzioni fisiche.
    /// </summary>
    public static class Fis
    {
        /// <summary>
        /// Accelerazione di gravità.
        /// </summary>
        private const double m_gn = 9.80665;
        /// <summary>
        /// Accelerazione di gravità [m/s²].
        /// </summary>
        public static double gn { get { return m_gn; } }

        /// <summary>
        /// Costante gravitazionale G [ N m² /Kg² = m³ / ( s² * Kg) ].
        /// </summary>
        private const double m_G = 6.67428e-11;
        /// <summary>
        /// Costante gravitazionale G [ N m² /Kg² = m³ / ( s² * Kg) ].
        /// </summary>
        public static double G { get { return m_G; } }

        /// <summary>
        /// Velocità della luce nel vuoto [m/s].
        /// </summary>
        private const double m_c = 299792458.0;
        /// <summary>
        /// Velocità della luce nel vuoto [m/s].
        /// </summary>
        public static double c { get { return m_c; } }

        /// <summary>
        /// Moto uniformemente accelerato in 1d.
        /// </summary>
        /// <param name="s0">posizione iniziale.</param>
        /// <param name="v0">velocità iniziale.</param>
        /// <param name="a">accelerazione.</param>
        /// <param name="t">tempo t.</param>
        /// <param name="s">posizione S al tempo t.</param>
        /// <param name="v">velocità V al tempo t.</param>
        public static void MotoUniAccelerato(  double s0, double v0, double a,
                                                    double t, ref double s, ref double v )
        {
            s = s0 + v0 * t + 0.5 * a * t * t;
            v = v0 + a * t;
        }

        /// <summary>
        /// Moto uniformemente accelerato in 1d.
        /// </summary>
        /// <param name="s0">posizione iniziale.</param>
        /// <param name="v0">velocità iniziale.</param>
        /// <param name="a">accelerazione.</param>
        /// <param name="s">posizione S da raggiungere.</param>
        /// <param name="t0">primo risultato</param>
        /// <param name="t1">secondo risultato</param>
        /// <returns>0 soluzione nessuna, 1 una sola soluzione, 2 due soluzioni</returns>
        public static int  MotoUniAcceleratoPosizione( double s0, double v0, double a,
                                                    double s, ref double t0, ref double t1 )
        {
            double  d;

            // With zero acceleration the equation is linear. This branch must come first because
            // the quadratic formula below divides by a.
            if ( a == 0.0 )
            {                                       //  moto uniforme, soluzione lineare
                // A body at rest with no acceleration either never reaches s or is already there.
                // Both cases are reported as 0 solutions.
                if ( v0 == 0.0 )
                {
                    t0 = 0.0;
                    t1 = 0.0;
                    return 0;
                }
                // Here t0 can be negative, meaning s was passed before the reference instant.
                t0 = ( s - s0 ) / v0;
                t1 = t0;
                return 1;
            }
            // This is the discriminant of 0.5·a·t² + v0·t + (s0 − s) = 0, where b² − 4·(0.5·a)·(s0
            // − s) simplifies to v0² − 2·a·(s0 − s). For example, s0 = 0, v0 = 0, a = 2 and s = 1
            // give d = 4 and roots t = ±1.
            d = v0 * v0 - 2 * a * (s0 - s);
            if ( d < 0 )
            {
                t0 = 0.0;
                t1 = 0.0;
                return 0;
            }
            // The discriminant is compared exactly with zero, with no tolerance, so a tangent case
            // perturbed by rounding falls into the two-root branch.
            if ( d == 0 )
            {
                t0 = ( - v0 ) / a;
                t1 = t0;
                return 1;
            }
            d = System.Math.Sqrt( d );
            // The roots are not sorted: when a > 0, t0 is the smaller one, and when a < 0, t0 is
            // the larger one. With v0 = 0, a = −2, s0 = 0 and s = −1, d = 4, so t0 = 1 and t1 =
            // −1.
            t0 = ( - v0 - d ) / a;
            t1 = ( - v0 + d ) / a;
            return 2;
        }

        /// <summary>
        /// Moto uniformemente accelerato in 1d.
        /// </summary>
        /// <param name="s0">posizione iniziale.</param>
        /// <param name="v0">velocità iniziale.</param>
        /// <param name="a">accelerazione.</param>
        /// <param name="s">posizione S da raggiungere.</param>
        /// <returns>tempo t necessario, oppure double.infinity se la posizione è irragiungibile</returns>
        public static double  MotoUniAcceleratoPosizione( double s0, double v0, double a,
                                                    double s )
        {
            int         n;
            double      t0 = 0.0, t1 = 0.0;

            // The overload that returns the roots is used, and its count decides which root is
            // picked.
            n  = Fis.MotoUniAcceleratoPosizione( s0, v0, a, s, ref t0, ref t1 );
            if ( n == 0 )
                return double.PositiveInfinity;
            if ( n == 1 )
                return t0;
            // When both roots lie in the past, the one nearest to zero is returned, so callers
            // rejecting t < 0 see a negative value rather than infinity.
            if ( t0 < 0.0 && t1 < 0.0 )          //  se tutti negativi restituire il tempo che è minore del
                return System.Math.Max( t0, t1 ); //  valore negativo più alto se c'è, oppure il meno negativo.

            if ( t0 < 0.0 )                     // se uno solo è negativo restituire l'altro
                return t1;
            if ( t1 < 0.0 )                     // se uno solo è negativo restituire l'altro
                return t0;

            // When both roots are non-negative, the earliest crossing is the one of interest. With
            // s0 = 0, v0 = 3, a = −2 and s = 2, the roots are 1 and 2, so 1 is returned.
            return System.Math.Min( t0, t1 );   // altrimenti il tempo più breve se sono entrambi positivi
        }

        /// <summary>
        /// Moto uniformemente accelerato in 1d.
        /// </summary>
        /// <param name="v0">velocità iniziale.</param>
        /// <param name="a">accelerazione.</param>
        /// <param name="v">velocità V da raggiungere.</param>
        /// <returns>tempo t necessario, oppure double.infinity se la velocità è irragiungibile</returns>
        public static double  MotoUniAcceleratoVelocita( double v0, double a, double v )
        {
            // There is no check for a = 0. The IEEE division then gives ±Infinity when v ≠ v0, and
            // NaN when v = v0. Callers test with double.IsInfinity, which is false for NaN.
            return ( v - v0 ) / a;
        }


        /// <summary>
        /// Moto uniformemente accelerato in 2d.
        /// </summary>
        /// <param name="p0">G2dPunto iniziale.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione.</param>
        /// <param name="t">Tempo t.</param>
        public static G2dPunto  MotoUniAccelerato( G2dPunto p0, G2dVettore v0, G2dVettore a, double t )
        {
            // Each axis is the 1d formula s0 + v0·t + ½·a·t² applied on its own, since the
            // components do not interact.
            G2dPunto p = new G2dPunto( p0.x + v0.u * t + 0.5 * a.u * t * t, 
                                        p0.y + v0.v * t + 0.5 * a.v * t * t );
            return p;
        }

        /// <summary>
        /// Moto uniformemente accelerato in 3d.
        /// </summary>
        /// <param name="p0">G3dPunto iniziale.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione.</param>
        /// <param name="t">Tempo t.</param>
        public static G3dPunto  MotoUniAccelerato( G3dPunto p0, G3dVettore v0, G3dVettore a, double t )
        {
            G3dPunto p = new G3dPunto(  p0.x + v0.u * t + 0.5 * a.u * t * t, 
                                        p0.y + v0.v * t + 0.5 * a.v * t * t, 
                                        p0.z + v0.w * t + 0.5 * a.w * t * t );
            return p;
        }

        /// <summary>
        /// Tempi del moto uniformemente accelerato necessari all'intersezione di un oggetto che si muove di moto parabolico e una retta.
        /// </summary>
        /// <param name="p0">Posizione di p(t) ad un tempo t0.</param>
        /// <param name="v0">Velocità di p(t) ad un tempo t0.</param>
        /// <param name="a">Accelerazione di p(t) ad un tempo t0.</param>
        /// <param name="pr">Punto appartenente alla retta r(t).</param>
        /// <param name="vr">Vettore direzione della retta r(t).</param>
        /// <param name="t0">Primo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="t1">Secondo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <returns>0: nessuna soluzione, 1: una soluzione, 2: due soluzioni.</returns>
        public static int  MotoUniAcceleratoIntersecaRetta(
                        G2dPunto p0, G2dVettore v0, G2dVettore a, G2dPunto pr, G2dVettore vr,
                        ref double t0, ref double t1 )
        {
            // The default tolerance of 1e-08 is applied to the scaled coefficients below, not to
            // distances.
            return Fis.MotoUniAcceleratoIntersecaRetta( p0, v0, a, pr, vr, ref t0, ref t1, 1e-08 );
        }

        /// <summary>
        /// Tempi del moto uniformemente accelerato necessari all'intersezione di un oggetto che si muove di moto parabolico e una retta.
        /// </summary>
        /// <param name="p0">Posizione di p(t) ad un tempo t0.</param>
        /// <param name="v0">Velocità di p(t) ad un tempo t0.</param>
        /// <param name="a">Accelerazione di p(t) ad un tempo t0.</param>
        /// <param name="pr">Punto appartenente alla retta r(t).</param>
        /// <param name="vr">Vettore direzione della retta r(t).</param>
        /// <param name="t0">Primo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="t1">Secondo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns>0: nessuna soluzione, 1: una soluzione, 2: due soluzioni.</returns>
        public static int  MotoUniAcceleratoIntersecaRetta(
                        G2dPunto p0, G2dVettore v0, G2dVettore a, G2dPunto pr, G2dVettore vr,
                        ref double t0, ref double t1, double prec )
        {
            double              kA, kB, kC;
            double              d;

            t0 = 0.0;
            t1 = 0.0;
            // The condition is cross(p(t) − pr, vr) = 0, with the 2d cross product x.u·vr.v −
            // x.v·vr.u, multiplied by 2 to clear the ½. That gives kA = cross(a, vr), kB =
            // 2·cross(v0, vr) and kC = 2·cross(p0 − pr, vr). All three scale with |vr|, so the
            // prec tests depend on the length of vr.
            kA = a.u * vr.v - a.v * vr.u;
            kB = - 2 * v0.v * vr.u + 2 * v0.u * vr.v;
            kC = - 2 * vr.u * p0.y + 2 * p0.x * vr.v - 2 * pr.x * vr.v + 2 * vr.u * pr.y;
            // A near-zero kA means the acceleration is parallel to the line, so only the linear
            // term can bring the body onto it.
            if ( System.Math.Abs( kA ) <= prec )
            {                                       //  soluzione lineare, idealmente una sola soluzione
                // When kB is also near zero, the distance to the line never changes. Even a body
                // already lying on the line (kC = 0) is reported as 0 solutions.
                if ( System.Math.Abs( kB ) <= prec )
                                                    //  se la costante B è nulla, e quindi lineare,
                    return 0;                       //  e anche costante, non ci sono soluzioni
                t0 =  - ( kC ) / ( kB );
                t1 = t0;
                return 1;
            }
            // The standard discriminant is used here, since kA, kB and kC are the full
            // coefficients of kA·t² + kB·t + kC.
            d =  kB * kB - 4 * kA * kC;
            if ( d < 0.0 )
                return 0;                           // n° soluzioni reali = 0
            // A discriminant within prec is treated as tangency, a single touching time, so that
            // grazing paths do not flicker between 0 and 2 roots.
            if ( System.Math.Abs( d ) <= prec )
            {
                t0 = ( - kB ) / ( 2 * kA );
                t1 = t0;
                return 1;                           // n° soluzioni reali = 1
             }
            d = System.Math.Sqrt( d );
            // As in the 1d case, the order of t0 and t1 follows the sign of kA. t0 is the earlier
            // time only when kA > 0.
            t0 = ( - kB - d ) / ( 2 * kA );
            t1 = ( - kB + d ) / ( 2 * kA );
 
            return 2;                               // n° soluzioni reali = 2
        }

        /// <summary>
        /// Tempi del moto uniformemente accelerato necessari all'intersezione di un oggetto che si muove di moto parabolico e un piano.
        /// </summary>
        /// <param name="p0">Posizione di p(t) ad un tempo t0.</param>
        /// <param name="v0">Velocità di p(t) ad un tempo t0.</param>
        /// <param name="a">Accelerazione di p(t) ad un tempo t0.</param>
        /// <param name="pp">Punto appartenente al piano.</param>
        /// <param name="np">Versore normale al piano.</param>
        /// <param name="t0">Primo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="t1">Secondo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <returns>0: nessuna soluzione, 1: una soluzione, 2: due soluzioni.</returns>
        public static int  MotoUniAcceleratoIntersecaPiano(
                        G3dPunto p0, G3dVettore v0, G3dVettore a, G3dPunto pp, G3dVettore np,
                        ref double t0, ref double t1 )
        {
            return Fis.MotoUniAcceleratoIntersecaPiano( p0, v0, a, pp, np, ref t0, ref t1, 1e-08 );
        }

        /// <summary>
        /// Tempi del moto uniformemente accelerato necessari all'intersezione di un oggetto che si muove di moto parabolico e un piano.
        /// </summary>
        /// <param name="p0">Posizione di p(t) ad un tempo t0.</param>
        /// <param name="v0">Velocità di p(t) ad un tempo t0.</param>
        /// <param name="a">Accelerazione di p(t) ad un tempo t0.</param>
        /// <param name="pp">Punto appartenente al piano.</param>
        /// <param name="np">Versore normale al piano.</param>
        /// <param name="t0">Primo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="t1">Secondo risultato: tempo dopo l'istante di riferimento t0.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns>0: nessuna soluzione, 1: una soluzione, 2: due soluzioni.</returns>
        public static int  MotoUniAcceleratoIntersecaPiano(
                        G3dPunto p0, G3dVettore v0, G3dVettore a, G3dPunto pp, G3dVettore np,
                        ref double t0, ref double t1, double prec )
        {
            double              kA, kB, kC;
            double              d;

        /* Equazione parametrica del moto ( 1d, rispetto a t ) lungo un asse direzionale arbitrario v dove v è un vettore direzionale unitario.
            In questo caso la posizione è la stessa solo v è orientato come la fisica vuole, e parte da un punto precedente.
            In pratica è una estensione delle eq dello spostamento sopra viste
             m: p(t) = p0 + v0 * t + 0.5 * a * t * t
        *   Si calcola lo scostamento di p(t) dal piano.
            Calcolare la distanza tra il punto e il piano è equivalente a proiettare v sulla normale al piano:
             d = ( p(t) - pp ) * np dove p(t) è un punto sulla retta m(t) al tempo indicato da t, 
             e pp è un punto del piano, e v è la normale sul piano.
        !!!  NB questo calcolo è corretto perchè _la componente sulla normale è indipendente dall'eq spostamento_.
        *   Moltiplicando scalarmente a destra e a sinistra 6 per n:
             [  [0.5 * a * t * t + v0 * t + p0]  *np = pp * np   ]
             che diventa
            [ 0.5 * ( a * np )  * t * t  +  ( v0 * np ) * t + ( p0 - pp ) * np = 0 ]

            Notare che ( .. )*(..) è prodotto scalare.
            Quindi si hanno i seguenti coefficienti:
             0.5 * ( a * np )
             ( v0 * np )  
             ( p0 - pp ) * np
        * Calcolando le soluzioni si trovano i tempi che corrispondono alla posizione desiderata sul piano.
            - non ci sono valori per cui d = pp * np                    => coefficienti reali negativi
            - esiste un valore per cui d = pp * np                      => un coefficiente reale
            - esistono due valori per cui d = pp * np                   => due coefficienti reali
         */

            t0 = 0.0;
            t1 = 0.0;
            // Unlike the line case, the coefficients are not doubled, so kA keeps the ½. Using dot
            // products with np measures the signed distance from the plane. That measures true
            // distance only if np has unit length, and prec is compared against these raw values.
            kA = 0.5 * ( a.u * np.u + a.v * np.v + a.w * np.w );
            kB = v0.u * np.u + v0.v * np.v + v0.w * np.w;
            // kC is the signed distance of p0 from the plane. If it is zero, the body starts on
            // the plane, and one root is t = 0.
            kC = ( p0.x - pp.x ) * np.u + ( p0.y - pp.y ) * np.v + ( p0.z - pp.z ) * np.w;
            // When the acceleration lies within the plane, the normal distance changes linearly.
            // When the velocity also lies in it, the distance is constant, and 0 is returned even
            // if the body is on the plane.
            if ( System.Math.Abs( kA ) <= prec )
            {                                       //  soluzione lineare, idealmente una sola soluzione
                if ( System.Math.Abs( kB ) <= prec )
                                                    //  se la costante B è nulla, e quindi lineare,
                    return 0;                       //  e anche costante, non ci sono soluzioni
                t0 =  - ( kC ) / ( kB );
                t1 = t0;
                return 1;
            }
            d =  kB * kB - 4 * kA * kC;
            if ( d < 0.0 )
                return 0;                           // n° soluzioni reali = 0
            // A near-zero discriminant is a tangent touch, with the same tolerance rule as the
            // line case.
            if ( System.Math.Abs( d ) <= prec )
            {
                t0 = ( - kB ) / ( 2 * kA );
                t1 = t0;
                return 1;                           // n° soluzioni reali = 1
             }
            d = System.Math.Sqrt( d );
            // t0 is the smaller root only when kA > 0. With a downward normal acceleration (kA <
            // 0), t1 is the earlier one.
            t0 = ( - kB - d ) / ( 2 * kA );
            t1 = ( - kB + d ) / ( 2 * kA );
 
            return 2;                               // n° soluzioni reali = 2
        }

        /// <summary>
        /// Valori del moto scorrevole di un oggetto puntiforme su un segmento in 2d.
        /// </summary>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0s">Estremo A del segmento su cui l'oggetto scorre.</param>
        /// <param name="p1s">Estremo B del segmento su cui l'oggetto scorre.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="mvt">Modulo velocità tangente.</param>
        /// <param name="mat">Modulo accelerazione tangente.</param>
        /// <param name="maf">Modulo accelerazione frenante.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns>Vero: lettura dati riuscita; falso: segmento troppo corto.</returns>
        public static bool MotoScorrimento( G2dVettore v0, G2dVettore a, G2dPunto p0s, G2dPunto p1s, double fi, ref double mvt, ref double mat, ref double maf, double prec )
        {
            mvt = 0.0;
            mat = 0.0;
            maf = 0.0;

            // The friction angle arrives in degrees. With fi = 45, tan(fi) = 1, so the braking
            // magnitude equals the normal acceleration.
            fi *= System.Math.PI / 180.0;

            G2dVettore  vs, vsn;

            vs  = new G2dVettore( p0s, p1s );
            // A degenerate segment gives no direction to project on. All outputs then stay at the
            // zeros assigned above.
            if ( vs.Modulo2 <= prec )
                return false;                   // segmento troppo corto, impossibile
            // vs must have unit length so that the dot products below are signed magnitudes along
            // the segment.
            vs.Versore();
            vsn = vs.Ruotato90a();

            // This is the signed speed along the segment: positive toward p1s, negative toward
            // p0s.
            mvt = v0 * vs;                  // modulo velocitò tangente
            mat = a  * vs;                  // accelerazione tangente
            double ma;
            // The component of a along vsn is the normal load, and its absolute value times
            // tan(fi) sizes the friction. With ma = −9.8 and fi = 30°, maf ≈ 5.66.
            ma  = a  * vsn;                 // accelerazione normale
            maf = 0.0;
            // Kinetic friction opposes the current velocity, so maf takes the sign opposite to
            // mvt.
            if ( mvt < - prec )
                maf = System.Math.Abs( ma ) * System.Math.Tan( fi );
            else
            if ( mvt > prec )
                maf = - System.Math.Abs( ma ) * System.Math.Tan( fi );
            else
            {
                // A speed within prec is zeroed, so callers see a body at rest rather than one
                // creeping. Friction then opposes the tangential acceleration instead.
                mvt = 0.0;
                if ( mat < - prec )
                    maf = System.Math.Abs( ma ) * System.Math.Tan( fi );
                else
                if ( mat > prec )
                    maf = - System.Math.Abs( ma ) * System.Math.Tan( fi );
                else
                {
                    // With neither speed nor tangential push, there is nothing to resist, so both
                    // values are zeroed.
                    mat = 0.0;
                    maf = 0.0;
                }
            }

            return true;
        }

        /// <summary>
        /// Valori del moto scorrevole di un oggetto puntiforme su un piano in 3d.
        /// </summary>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="vnp">Normale al piano.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="mvt">Modulo velocità tangente.</param>
        /// <param name="mat">Modulo accelerazione tangente.</param>
        /// <param name="maf">Modulo accelerazione frenante.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns>Vero: lettura dati riuscita; falso: piano inclinato troppo orizzontale.</returns>
        public static bool MotoScorrimento( G3dVettore v0, G3dVettore a, G3dVettore vnp, double fi, ref G3dVettore mvt, ref G3dVettore mat, ref G3dVettore maf, double prec )
        {
            mvt = G3dVettore.Zero;
            mat = G3dVettore.Zero;
            maf = G3dVettore.Zero;

            fi *= System.Math.PI / 180.0;

            // A normal within prec defines no plane. The outputs then stay zero.
            if ( vnp.Modulo2 <= prec )
                return false;                   // normale troppo piccola, piano impossibile

            G3dVettore  va, vav;

            // Projecting v0 onto vnp and rescaling vnp gives the normal part, and v0 minus that
            // part is the tangential part. The split is exact only when vnp has unit length.
            va  = v0 * vnp * vnp;           // modulo velocitò tangente
            mvt = v0 - va;
            vav = a  * vnp * vnp;           // accelerazione tangente
            mat = a - vav;
            maf = G3dVettore.Zero;
            // While moving, friction is aligned with the tangential velocity and given a negative
            // magnitude. This matches the 2d convention, where a negative maf opposes forward
            // motion.
            if ( mvt.Modulo2 >= prec )
            {
                maf = mvt;
                // The braking magnitude is |normal acceleration|·tan(fi). In the 2d overload, this
                // uses the normal component of a.
                maf.Modulo = - vav.Modulo * System.Math.Tan( fi );
            }
            else
            {
                // A tangential speed below prec is treated as rest, so friction is aligned with
                // the tangential acceleration instead.
                mvt = G3dVettore.Zero;
                if ( mat.Modulo2 >= prec )
                {
                    maf = mat;
                    maf.Modulo = - vav.Modulo * System.Math.Tan( fi );
                }
                else
                {
                    mat = G3dVettore.Zero;
                    maf = G3dVettore.Zero;
                }
            }

            return true;
        }

        /// <summary>
        /// Calcolo della posizione di un oggetto puntiforme in moto scorrevole su un segmento in 2d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0s">Estremo A del segmento su cui l'oggetto scorre.</param>
        /// <param name="p1s">Estremo B del segmento su cui l'oggetto scorre.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="t">Tempo al quale calcalore la posizione.</param>
        /// <param name="pt">Posizione al tempo t.</param>
        /// <param name="vt">Velocità al tempo t.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        public static void MotoScorrimento( G2dPunto p0, G2dVettore v0, G2dVettore a, G2dPunto p0s, G2dPunto p1s, double fi, double t,
                                    ref G2dPunto pt, ref G2dVettore vt, double prec )
        {
            double  mvt, mat, maf;

            mvt = 0.0;
            mat = 0.0;
            maf = 0.0;
            // The bool result is ignored. On a degenerate segment, mvt, mat and maf stay zero, so
            // the body stays where projected.
            MotoScorrimento( v0, a, p0s, p1s, fi, ref mvt, ref mat, ref maf, prec );
            double  mv, at;
            G2dVettore  vs;
            vs  = new G2dVettore( p0s, p1s );
            vs.Versore();
            // The start is reduced to a 1d coordinate measured from p0s along the segment. Any
            // offset of p0 off the segment is dropped.
            mv  = ( p0 - p0s ) * vs;
            // The net tangential acceleration is the driving part plus the signed friction.
            at = mat + maf;
            if ( mvt == 0.0 && System.Math.Abs( maf ) >= System.Math.Abs( mat ) )
                at = 0.0;
            double  vu, au;
            vu = 0.0;
            au = 0.0;
            // The ref outputs are position then speed, so vu receives the 1d position and au the
            // speed.
            if ( mvt * at < 0.0 && t > - mvt / at )
            {
                double  ts = - mvt / at;
                MotoUniAccelerato( mv, mvt, at, ts, ref vu, ref au );
                at = 0.0;
                if ( System.Math.Abs( mat ) > System.Math.Abs( maf ) )
                    at = mat - System.Math.Sign( mat ) * System.Math.Abs( maf );
                MotoUniAccelerato( vu, 0.0, at, t - ts, ref vu, ref au );
            }
            else
                MotoUniAccelerato( mv, mvt, at, t, ref vu, ref au );
            // The position is rebuilt from p0s, so pt always lies on the segment's line.
            pt = p0s + vs * vu;
            // Past the instant the speed reaches zero, the body restarts from rest and moves
            // only if the push exceeds friction.
            vt = au * vs;
        }

        /// <summary>
        /// Calcolo della posizione di un oggetto puntiforme in moto scorrevole su un piano in 3d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="vnp">Normale al piano.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="t">Tempo al quale calcalore la posizione.</param>
        /// <param name="pt">Posizione al tempo t.</param>
        /// <param name="vt">Velocità al tempo t.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        public static void MotoScorrimento( G3dPunto p0, G3dVettore v0, G3dVettore a, G3dVettore vnp, double fi, double t,
                                    ref G3dPunto pt, ref G3dVettore vt, double prec )
        {
            double  changeForce, acc;
            G3dVettore  frictMvt, frictMat, frictMaf, frictM, direction;
            frictMvt = G3dVettore.Zero;
            frictMat = G3dVettore.Zero;
            frictMaf = G3dVettore.Zero;
            // The bool result is ignored, so a degenerate normal yields zero vectors here.
            MotoScorrimento( v0, a, vnp, fi, ref frictMvt, ref frictMat, ref frictMaf, prec );
            // valori del moto.
            frictM  = frictMat + frictMaf;
            if ( frictMvt.Modulo2 < prec && frictMaf.Modulo2 >= frictMat.Modulo2 )
                frictM = G3dVettore.Zero;
            direction   = G3dVettore.Zero;
            // A moving body follows its tangential velocity. A body at rest follows the
            // tangential push.
            if ( frictMvt.Modulo2 >= prec )  // se la velocità è diversa oppure non è diversa e c'è forza di attrito si segue la velocità.
                direction = frictMvt;
            else
                direction = frictMat;
            direction.Versore();
            // posizione del moto
            double  vu, au;
            // Motion is reduced to 1d along direction, starting at 0 with the projected speed and
            // acceleration.
            changeForce = frictMvt * direction;
            acc = frictM * direction;
            vu = 0.0;
            au = 0.0;
            if ( changeForce * acc < 0.0 && t > - changeForce / acc )
            {
                // Past the instant the speed reaches zero, the body restarts from rest where it
                // stopped.
                double  ts = - changeForce / acc;
                MideVan.Fis.MotoUniAccelerato( 0.0, changeForce, acc, ts, ref vu, ref au );
                MotoScorrimento( p0 + direction * vu, G3dVettore.Zero, a, vnp, fi, t - ts, ref pt, ref vt, prec );
                return;
            }
            MideVan.Fis.MotoUniAccelerato( 0.0, changeForce, acc, t, ref vu, ref au );
            // The path is a straight line from p0 along direction, and curvature from a sideways
            // acceleration is not modelled.
            pt = p0 + direction * vu;
            vt = au * direction;
        }

        /// <summary>
        /// Parametri del moto scorrevole di un oggetto puntiforme su un segmento in 2d.
        /// </summary>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="vseg">Vettore direzione del segmento, normalizzato.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="dir">Direzione: -1 nessuna direzione (equilibrio), 0 opposto, 1 stessa.</param>
        /// <param name="mvt">Modulo della velocità d'attrito sul percorso del segmento.</param>
        /// <param name="mat">Modulo dell'accelerazione sul percorso del segmento.</param>
        /// <param name="maf">Modulo dell'accelerazione frenante d'attrito sul percorso del segmento.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        private static void MotoScorrimentoDati( G2dVettore v0, G2dVettore a, G2dVettore vseg, double fi, ref int dir, ref double mvt, ref double mat, ref double maf, double prec )
        {
            // The angle is converted from degrees, as in the public overloads. vseg must already
            // have unit length.
            fi  *=  System.Math.PI / 180.0;

            double  ma;
            G2dVettore  vsn;
            vsn = vseg.Ruotato90a();

            mvt = v0 * vseg;                // modulo velocitò tangente
            mat = a  * vseg;                // accelerazione tangente
            ma  = a  * vsn;                 // accelerazione normale
            maf = 0.0;
            // dir defaults to −1, meaning equilibrium. Every branch below overwrites it as needed.
            dir = - 1;
            // Moving toward p0s sets dir = 0, with friction pointing toward p1s.
            if ( mvt < - prec )
            {
                maf = System.Math.Abs( ma ) * System.Math.Tan( fi );
                dir = 0;
            }
            else
            if ( mvt > prec )
            {
                maf = - System.Math.Abs( ma ) * System.Math.Tan( fi );
                dir = 1;
            }
            else
            {
                if ( mat < - prec )
                {
                    maf = System.Math.Abs( ma ) * System.Math.Tan( fi );
                    dir = 0;
                    // At rest, static friction holds the body if it can cancel the push, that is,
                    // if |maf| ≥ |mat|. With mat = −3 and maf = 4, the body stays put and dir
                    // returns to −1.
                    if ( System.Math.Abs( maf ) >= System.Math.Abs( mat ) )
                        dir = -1;
                }
                else
                if ( mat > prec )
                {
                    maf = - System.Math.Abs( ma ) * System.Math.Tan( fi );
                    dir = 1;
                    if ( System.Math.Abs( maf ) >= System.Math.Abs( mat ) )
                        dir = -1;
                }
                else
                {
                    mat = 0.0;
                    maf = 0.0;
                    dir = -1;
                }
                // The speed is zeroed in every rest branch, so callers never receive a sub-prec
                // residue.
                mvt = 0.0;
            }
        }

        /// <summary>
        /// Parametri del moto scorrevole di un oggetto puntiforme su un piano in 3d.
        /// </summary>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="vnp">Normale al piano di scorrimento.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="mvt">Modulo della velocità d'attrito sul percorso del segmento.</param>
        /// <param name="mat">Modulo dell'accelerazione sul percorso del segmento.</param>
        /// <param name="maf">Modulo dell'accelerazione frenante d'attrito sul percorso del segmento.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns> 0 nessun moto, 1 moto opposto alle forze della gravità, 2 moto concorde con le forze della gravità.</returns>
        private static int  MotoScorrimentoDati( G3dVettore v0, G3dVettore a, G3dVettore vnp, double fi, ref G3dVettore mvt, ref G3dVettore mat, ref G3dVettore maf, double prec )
        {
            fi  *=  System.Math.PI / 180.0;

            G3dVettore  va, vav;
            // This is the same normal/tangential split as the public 3d overload. It assumes vnp
            // has unit length.
            va  = v0 * vnp * vnp;           // modulo velocitò tangente
            mvt = v0 - va;
            vav = a  * vnp * vnp;           // accelerazione tangente
            mat = a - vav;
            maf = G3dVettore.Zero;
            int rv;
            rv = 0;
            // A moving body returns 2, with friction aligned to its velocity. No stall test is
            // made while moving.
            if ( mvt.Modulo2 >= prec )
            {
                maf = mvt;
                maf.Modulo = - vav.Modulo * System.Math.Tan( fi );
                rv = 2;
            }
            else
            {
                if ( mat.Modulo2 >= prec )
                {
                    maf = mat;
                    maf.Modulo = - vav.Modulo * System.Math.Tan( fi );
                    rv = 1;
                    // A body starting at rest stays at rest when the friction magnitude reaches
                    // the tangential push, mirroring the 2d rule. The comparison uses Modulo2 on
                    // both sides.
                    if ( maf.Modulo2 >= mat.Modulo2 )
                        rv = 0;
                }
                else
                {
                    mat = G3dVettore.Zero;
                    maf = G3dVettore.Zero;
                    rv = 0;
                }
                mvt = G3dVettore.Zero;
            }
            return rv;
        }

        /// <summary>
        /// Primo istante di collisione con un segmento di un punto in moto scorrevole su un segmento in 2d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto in moto scorrevole su un segmento.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0s">Estremo A del segmento su cui l'oggetto scorre.</param>
        /// <param name="p1s">Estremo B del segmento su cui l'oggetto scorre.</param>
        /// <param name="pu">Punto di intersezione con il segmento.</param>
        /// <param name="vu">Velocità all'istante tu.</param>
        /// <param name="tu">Istante tu a cui avviene l'intersezione con il segmento.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns> 0 segmento impossibile, 1 nessuna collisione, 2 oggetto fermo prima dell'estremo, 3 collisione all'estremo.</returns>
        public static int  MotoScorrimento( G2dPunto p0, G2dVettore v0, G2dVettore a, G2dPunto p0s, G2dPunto p1s, double fi, ref G2dPunto pu, ref G2dVettore vu, ref double tu, double prec )
        {
            pu  = p0;
            vu  = v0;
            tu  = 0.0;
            int odir;
            double  mvt = 0.0, mat = 0.0, maf = 0.0;
            G2dVettore  vseg;
            vseg  = new G2dVettore( p0s, p1s );
            // A segment too short to give a direction returns 0, with pu, vu and tu left at the
            // starting values.
            if ( vseg.Modulo2 <= prec )
                return 0;                   // segmento troppo corto, impossibile
            vseg.Versore();
            odir = -1;
            // odir ends as 1 (toward p1s), 0 (toward p0s) or −1 (no motion, or held by static
            // friction).
            MotoScorrimentoDati( v0, a, vseg, fi, ref odir, ref mvt, ref mat, ref maf, prec );
            // se accelerazione = 0 traiettoria rettilinea uniforme, calcolo istante di rottura fino al primo estremo che incontro
            // velocità sarà 0 quando l'intersezione cade nel segmento, altrimenti includerà la conservazione dell'accelerazione finale
            if ( odir < 0 )
            {
                vu = G2dVettore.Zero;   // velocità 0
                return 1;   // non c'è variazione, oggetto scorrerà indefinitamente con velocità costante
            }
            double  dd, t0, vel;
            vel = 0.0;
            if ( odir > 0 )         // moto in avanti o for- o back- ward (relativi ai punti del segmento).
            {
                // The distance to p1s is a straight-line distance from p0, so p0 is assumed to lie
                // on the segment.
                dd = G2d.DistanzaPuntoPunto( p0, p1s );
                // This is the earliest non-negative time to cover dd. A negative or infinite
                // result means the end is never reached going forward.
                t0 = Fis.MotoUniAcceleratoPosizione( 0, mvt, mat + maf, dd );
                if ( double.IsInfinity( t0 ) || t0 < 0 )
                {
                    // If the end is out of reach, the body may stop first. This is the time at
                    // which the speed reaches zero under constant braking.
                    t0 = Fis.MotoUniAcceleratoVelocita( mvt, mat + maf, 0 );
                    if ( double.IsInfinity( t0 ) || t0 < 0 )          // velocità non ragiungibile: ok
                        return 0;       // da invertire subito
                    // dd is overwritten with the stopping distance, and vel with a speed that
                    // should be zero.
                    Fis.MotoUniAccelerato( 0.0, mvt, mat + maf, t0, ref dd, ref vel );     // punto dove avviene l'intersezione, e velocità relativa.
                    pu  = p0 + dd * vseg;
                    vu  = G2dVettore.Zero;    // a questo punto ferma
                    tu  = t0;
                    return 2;
                }
                // This evaluates the speed on arrival at p1s. dd is recomputed, but only vel is
                // used.
                Fis.MotoUniAccelerato( 0.0, mvt, mat + maf, t0, ref dd, ref vel );     // punto dove avviene l'intersezione, e velocità relativa.
                pu  = p1s;
                vu  = vel * vseg;
                tu  = t0;
                return 3;       // ok, da controllare la collisione su A, per nuovi spostamenti.
            }
            
            // altrimenti moto indietro
            dd  = - G2d.DistanzaPuntoPunto( p0, p0s );
            t0 = Fis.MotoUniAcceleratoPosizione( 0.0, mvt, mat + maf, dd );
            if ( double.IsInfinity( t0 ) || t0 < 0 )
            {
                t0 = Fis.MotoUniAcceleratoVelocita( mvt, mat + maf, 0 );
                if ( double.IsInfinity( t0 ) || t0 < 0 )          // velocità non ragiungibile: ok
                    return 0;       // da invertire subito
                Fis.MotoUniAccelerato( 0.0, mvt, mat + maf, t0, ref dd, ref vel );     // punto dove avviene l'intersezione, e velocità relativa.
                // dd is negative here, so adding dd·vseg moves the stop point back toward p0s.
                pu  = p0 + dd * vseg;
                vu  = G2dVettore.Zero;    // a questo punto ferma
                tu  = t0;
                return 2;
            }
            Fis.MotoUniAccelerato( 0.0, mvt, mat + maf, t0, ref dd, ref vel );
            pu  = p0s;
            vu  = vel * vseg;
            tu  = t0;
            return 3;
        }

        /// <summary>
        /// Primo istante di collisione con un segmento di un punto in moto scorrevole su un piano in 3d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto in moto scorrevole su un segmento.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0t">Primo punto appartenente al triangolo.</param>
        /// <param name="p1t">Secondo punto appartenente al triangolo.</param>
        /// <param name="p2t">Terzo punto appartenente al triangolo.</param>
        /// <param name="pu">Punto di intersezione con il triangolo.</param>
        /// <param name="vu">Velocità all'istante tu.</param>
        /// <param name="tu">Istante tu a cui avviene l'intersezione con il segmento.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns> 0 segmento impossibile, 1 nessuna collisione, 2 nessuna soluzione, 3 soluzione al vertice p0t,
        /// 4 soluzione al vertice p1t, 5 soluzione al vertice p2t, 6 soluzione al lato p0t-p1t, 7 soluzione al lato p0t-p2t,
        /// 8 soluzione al lato p1t-p2t, 9 soluzione sulla faccia.</returns>
        public static int  MotoScorrimento( G3dPunto p0, G3dVettore v0, G3dVettore a, 
                        G3dPunto p0t, G3dPunto p1t, G3dPunto p2t, double fi, ref G3dPunto pu, ref G3dVettore vu, ref double tu, double prec )
        {
            pu = p0;
            vu = v0;
            tu = 0.0;
            int esito;
            double  t0;
            double  acc;
            G3dVettore  frictMaf = default( G3dVettore ), frictMat = default( G3dVettore ), frictMvt = default( G3dVettore ), accB;
            G3dPunto    pi = default( G3dPunto );
            G3dVettore  vseg = new G3dVettore( p0t, p1t );
            G3dVettore  vseg2 = new G3dVettore( p0t, p2t );
            G3dVettore  trian;

            // The triangle normal is the cross product of two edges. It is normalised before the
            // check, so the prec test below sees the normalised length.
            trian = vseg.ProdVett( vseg2 );
            trian.Versore();
            if ( trian.Modulo2 <= prec )
                return 0;                   // piano impossibile.
            // The result is 0 for no motion, 1 for starting from rest under a push that overcomes
            // friction, and 2 for already moving.
            esito = MotoScorrimentoDati( v0, a, trian, fi, ref frictMvt, ref frictMat, ref frictMaf, prec );
            if ( esito == 0 )
            {                   // velocità e accelerazione relative al percorso della proiezione,
                                // probabilmente v e a sono ortogonali al triangolo e all'orizzonte.
                vu = G3dVettore.Zero;   // velocità 0
                return 1;               // non c'è variazione, oggetto scorrerà indefinitamente con velocità costante
            }
            accB = frictMat + frictMaf;
            // A moving body follows its tangential velocity. Otherwise it follows the net
            // tangential acceleration. Both are normalised to give a ray direction.
            if ( esito == 2 )
                accB = frictMvt;        // in questo caso il moto alternativo dall'orizzontale dimostra che il moto in
                                        //  realtà c'è, e quindi non va arrestato
            accB.Versore();

            // A ray is cast from p0 along accB, and pi receives the hit point. A negative result
            // aborts.
            esito = G3d.PosizioneRaggioTriangolo( p0, accB, p0t, p1t, p2t, trian, ref pi, prec );

            if ( esito < 0 )
                return 0;       // problemi nel triangolo? impossibile

            double  step, changeForce, brakeForce;
            G3dVettore  accRes;

            brakeForce = 0.0;
            step = G3d.DistanzaPuntoPunto( p0, pi );
            // Speed and acceleration are projected on the ray, giving a 1d problem that starts at
            // distance 0.
            changeForce = frictMvt * accB;
            accRes  = frictMat + frictMaf;
            acc = accRes * accB;
            // step is the distance to pi. A negative or infinite time means pi is never reached
            // moving forward.
            t0 = Fis.MotoUniAcceleratoPosizione( 0, changeForce, acc, step );
            if ( double.IsInfinity( t0 ) || t0 < 0 )
            {
                // The time at which the projected speed reaches zero gives the stopping point
                // before pi.
                t0 = Fis.MotoUniAcceleratoVelocita( changeForce, acc, 0 );
                if ( double.IsInfinity( t0 ) || t0 < 0 )          // velocità non ragiungibile: fermato precedentemente
                    return 0;       // da invertire subito
                double vehicleSpace = 0.0;
                MideVan.Fis.MotoUniAccelerato( 0.0, changeForce, acc, t0, ref vehicleSpace, ref brakeForce );     // punto dove avviene l'intersezione, e velocità relativa.
                pu  = p0 + vehicleSpace * accB;
                vu  = G3dVettore.Zero;    // a questo punto ferma
                tu  = t0;
                return 2;
            }
            MideVan.Fis.MotoUniAccelerato( 0.0, changeForce, acc, t0, ref step, ref brakeForce );
            pu  = pi;
            vu  = brakeForce * accB;
            tu  = t0;
            // The ray-triangle result is offset by 3, so an esito of 0 maps to code 3. The
            // documented codes 3 to 9 then cover vertices, edges and face.
            return 3 + esito;
        }

        /// <summary>
        /// Primo istante di collisione con un segmento di un punto in moto scorrevole su un segmento in 2d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0s">Primo estremo del segmento.</param>
        /// <param name="p1s">Secondo estremo del segmento.</param>
        /// <param name="pr">Punto appartenente alla retta r.</param>
        /// <param name="vr">Direzione della retta r.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="t0">Istante a cui avviene la collisione.</param>
        /// <param name="t1">Secondo istante a cui avviene la collisione.</param>
        /// <returns>0 nessuna soluzione, 1 soluzione, 2 due soluzioni.</returns>
        public static int  MotoScorrimentoIntersecaRetta(
                        G2dPunto p0, G2dVettore v0, G2dVettore a,
                        G2dPunto p0s, G2dPunto p1s, G2dPunto pr, G2dVettore vr, double fi, ref double t0, ref double t1 )
        {
            // The default tolerance of 1e-08 is used, as in the other convenience overloads.
            return Fis.MotoScorrimentoIntersecaRetta( p0, v0, a, p0s, p1s, pr, vr, fi, ref t0, ref t1, 1e-08 );
        }

        /// <summary>
        /// Primo istante di collisione con un segmento di un punto in moto scorrevole su un segmento in 2d.
        /// </summary>
        /// <param name="p0">Punto iniziale dell'oggetto.</param>
        /// <param name="v0">Velocità iniziale.</param>
        /// <param name="a">Accelerazione iniziale.</param>
        /// <param name="p0s">Primo estremo del segmento.</param>
        /// <param name="p1s">Secondo estremo del segmento.</param>
        /// <param name="pr">Punto appartenente alla retta r.</param>
        /// <param name="vr">Direzione della retta r.</param>
        /// <param name="fi">Angolo di attrito.</param>
        /// <param name="t0">Istante a cui avviene la collisione.</param>
        /// <param name="t1">Secondo istante a cui avviene la collisione.</param>
        /// <param name="prec">Precisione numerica da assumere nella valutazione della posizione e del versore direzione.</param>
        /// <returns>0 nessuna soluzione, 1 soluzione, 2 due soluzioni.</returns>
        public static int  MotoScorrimentoIntersecaRetta(
                        G2dPunto p0, G2dVettore v0, G2dVettore a,
                        G2dPunto p0s, G2dPunto p1s, G2dPunto pr, G2dVettore vr, double fi,
                        ref double t0, ref double t1, double prec )
        {
            t0 = 0.0;
            t1 = 0.0;
            int                 dir;
            double              mvt = 0.0, mat = 0.0, maf = 0.0;
            int                 n;
            G2dPunto            pi;
            // dati
            G2dVettore  vseg = new G2dVettore( p0s, p1s );
            if ( vseg.Modulo2 <= prec )
                return 0;                   // segmento troppo corto, impossibile

            vseg.Versore();
            dir = -1;
            // dir ends as 1 (toward p1s), 0 (toward p0s) or −1 (no motion or held by static
            // friction).
            MotoScorrimentoDati( v0, a, vseg, fi, ref dir, ref mvt, ref mat, ref maf, prec );
            if ( dir < 0 )
                return 0;           // non ci sono movimenti.

            pi = p0;
            // The segment's line is intersected with r. A result of 0 means no crossing.
            n = G2d.IntersecaRette( p0s, vseg, pr, vr, ref pi, prec );
            if ( n == 0 )
                return 0;
            // A result of 2 is treated as the lines being the same, so pr is taken as the crossing
            // point.
            if ( n == 2 )
            {
                pi = pr;        // distanza nulla sulle t, le rette si intersecano
                n = 1;
            }
            double  d;
            if ( dir > 0 )         // moto in avanti o for- o back- ward (relativi ai punti del segmento).
            {
                // The distance is signed along vseg, so a crossing behind the body or off its
                // line is measured along the path, as mvt is.
                d = new G2dVettore( p0, pi ) * vseg;
                return MotoUniAcceleratoPosizione( 0.0, mvt, mat+maf, d, ref t0, ref t1 );
            }
            // Backward motion is negative along vseg, as mvt is, and so is the distance to a
            // crossing ahead.
            d = new G2dVettore( p0, pi ) * vseg;
            return Fis.MotoUniAcceleratoPosizione( 0.0, mvt, mat+maf, d, ref t0, ref t1 );
        }
    }
}
