// Stand-in for XNA 4 (Microsoft.Xna.Framework.Graphics), written for this project: vertex layouts are only described, not sent to a GPU.
using System;

namespace Microsoft.Xna.Framework.Graphics
{
    /// <summary>Un campo di un vertice: posizione in byte, formato e uso.</summary>
    public struct VertexElement
    {
        public VertexElement(int offset, VertexElementFormat elementFormat, VertexElementUsage elementUsage, int usageIndex)
            : this()
        {
            Offset = offset;
            VertexElementFormat = elementFormat;
            VertexElementUsage = elementUsage;
            UsageIndex = usageIndex;
        }

        public int Offset { get; private set; }
        public VertexElementFormat VertexElementFormat { get; private set; }
        public VertexElementUsage VertexElementUsage { get; private set; }
        public int UsageIndex { get; private set; }

        internal int Dimensione
        {
            get
            {
                switch (VertexElementFormat)
                {
                    case VertexElementFormat.Vector2: return 8;
                    case VertexElementFormat.Vector3: return 12;
                    default: return 4;
                }
            }
        }
    }

    /// <summary>Descrizione dei campi di un tipo di vertice.</summary>
    public class VertexDeclaration
    {
        public VertexDeclaration(params VertexElement[] elements)
        {
            int s = 0;
            foreach (VertexElement e in elements)
            {
                s = Math.Max(s, e.Offset + e.Dimensione);
            }
            VertexStride = s;
        }

        /// <summary>Dimensione in byte di un vertice.</summary>
        public int VertexStride { get; private set; }
    }

    /// <summary>Tipo di vertice che descrive la propria struttura.</summary>
    public interface IVertexType
    {
        VertexDeclaration VertexDeclaration { get; }
    }

    /// <summary>Vertice con posizione e colore.</summary>
    public struct VertexPositionColor : IVertexType
    {
        public Vector3 Position;
        public Color Color;

        public static readonly VertexDeclaration VertexDeclaration = new VertexDeclaration(
            new VertexElement(0, VertexElementFormat.Vector3, VertexElementUsage.Position, 0),
            new VertexElement(12, VertexElementFormat.Color, VertexElementUsage.Color, 0));

        public VertexPositionColor(Vector3 position, Color color)
        {
            Position = position;
            Color = color;
        }

        VertexDeclaration IVertexType.VertexDeclaration { get { return VertexDeclaration; } }
    }
}
