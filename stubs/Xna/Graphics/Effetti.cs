// Stand-in for XNA 4 (Microsoft.Xna.Framework.Graphics), written for this project: effects keep their parameters and shade nothing.
using System.Collections.ObjectModel;

namespace Microsoft.Xna.Framework.Graphics
{
    /// <summary>Passo di un effetto.</summary>
    public sealed class EffectPass
    {
        /// <summary>Applica il passo al dispositivo (qui nessuna operazione).</summary>
        public void Apply()
        {
        }
    }

    /// <summary>Passi di una tecnica.</summary>
    public sealed class EffectPassCollection : ReadOnlyCollection<EffectPass>
    {
        internal EffectPassCollection(params EffectPass[] passes) : base(passes) { }
    }

    /// <summary>Tecnica di un effetto.</summary>
    public sealed class EffectTechnique
    {
        readonly EffectPassCollection m_p = new EffectPassCollection(new EffectPass());

        public EffectPassCollection Passes { get { return m_p; } }
    }

    /// <summary>Effetto (shader) con una tecnica a un passo.</summary>
    public class Effect
    {
        public Effect(GraphicsDevice graphicsDevice)
        {
            CurrentTechnique = new EffectTechnique();
        }

        public EffectTechnique CurrentTechnique { get; set; }
    }

    /// <summary>Effetto di base: matrici, colori dei vertici, luci, texture e trasparenza.</summary>
    public class BasicEffect : Effect
    {
        public BasicEffect(GraphicsDevice device) : base(device)
        {
            World = Matrix.Identity;
            View = Matrix.Identity;
            Projection = Matrix.Identity;
            Alpha = 1f;
        }

        public Matrix World { get; set; }
        public Matrix View { get; set; }
        public Matrix Projection { get; set; }
        public bool VertexColorEnabled { get; set; }
        public bool LightingEnabled { get; set; }
        public bool TextureEnabled { get; set; }
        public Texture2D Texture { get; set; }
        public float Alpha { get; set; }
    }
}
