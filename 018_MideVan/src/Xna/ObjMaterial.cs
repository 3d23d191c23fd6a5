using System;

namespace MideVan
{
    // Materiali Wavefront (.mtl), letti da ObjMtlReader.

    /// <summary>
    /// Materiale di una libreria .mtl.
    /// </summary>
    sealed internal class ObjMaterial
    {
        /// <summary>
        /// Colore RGB con componenti in virgola mobile (di norma tra 0 e 1).
        /// </summary>
        internal struct ColoreRGB
        {
            public float R;
            public float G;
            public float B;
        }

        /// <summary>
        /// Costruttore di default: nome vuoto, colori neri, opaco, senza texture.
        /// </summary>
        internal ObjMaterial()
        {
            Name = String.Empty;
            D = 1.0f;
            MapKa = new ObjMaterialTexture();
            MapKd = new ObjMaterialTexture();
            MapKs = new ObjMaterialTexture();
            MapNs = new ObjMaterialTexture();
            MapD = new ObjMaterialTexture();
        }

        //Nome (newmtl)
        internal string Name;
        //Colore ambiente (Ka)
        internal ColoreRGB Ka;
        //Colore di diffusione (Kd)
        internal ColoreRGB Kd;
        //Colore speculare (Ks)
        internal ColoreRGB Ks;
        //Modello di illuminazione (illum)
        internal ushort Illumination;
        //Opacità (d): 1 opaco
        internal float D;
        //Esponente speculare (Ns)
        internal float Ns;
        //Indice di rifrazione (Ni)
        internal float Ni;
        //Texture
        internal ObjMaterialTexture MapKa;
        internal ObjMaterialTexture MapKd;
        internal ObjMaterialTexture MapKs;
        internal ObjMaterialTexture MapNs;
        internal ObjMaterialTexture MapD;
    }

    /// <summary>
    /// Texture di un materiale .mtl con le sue opzioni.
    /// </summary>
    sealed internal class ObjMaterialTexture
    {
        /// <summary>
        /// Terna di valori u, v, w.
        /// </summary>
        internal struct TernaUVW
        {
            public float U;
            public float V;
            public float W;
        }

        /// <summary>
        /// Costruttore di default: nessun file, fusione su u e v, senza clamp, offset nullo,
        /// scala unitaria, turbolenza nulla.
        /// </summary>
        internal ObjMaterialTexture()
        {
            Filename = String.Empty;
            BlendU = true;
            BlendV = true;
            Scale.U = 1.0f;
            Scale.V = 1.0f;
            Scale.W = 1.0f;
        }

        //Nome del file
        internal string Filename;
        //-blendu / -blendv
        internal bool BlendU;
        internal bool BlendV;
        //-clamp
        internal bool Clamp;
        //-o
        internal TernaUVW Offset;
        //-s
        internal TernaUVW Scale;
        //-t
        internal TernaUVW Turbulence;
    }
}
