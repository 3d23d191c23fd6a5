// Stand-in for XNA 4 (Microsoft.Xna.Framework.Graphics), written for this project: the device keeps the state it is given and draws nothing.
using System;
using System.Collections.Generic;

namespace Microsoft.Xna.Framework.Graphics
{
    /// <summary>Area di disegno: la proiezione sullo schermo è calcolata davvero.</summary>
    public struct Viewport
    {
        public int X;
        public int Y;
        public int Width;
        public int Height;
        public float MinDepth;
        public float MaxDepth;

        public Viewport(int x, int y, int width, int height)
        {
            X = x;
            Y = y;
            Width = width;
            Height = height;
            MinDepth = 0f;
            MaxDepth = 1f;
        }

        /// <summary>
        /// Proietta un punto del mondo in pixel (X, Y) e profondità (Z, tra MinDepth e MaxDepth
        /// per i punti davanti alla camera).
        /// </summary>
        public Vector3 Project(Vector3 source, Matrix projection, Matrix view, Matrix world)
        {
            Matrix m = world * view * projection;
            Vector3 v = Vector3.Transform(source, m);
            float w = source.X * m.M14 + source.Y * m.M24 + source.Z * m.M34 + m.M44;
            // Skips the divide when w is exactly 0 or 1; XNA skips it only when w is within a
            // small epsilon of 1, and divides by a w of 0.
            if (w != 0f && w != 1f)
            {
                v = v / w;
            }
            return new Vector3((v.X + 1f) * 0.5f * Width + X,
                               (1f - v.Y) * 0.5f * Height + Y,
                               v.Z * (MaxDepth - MinDepth) + MinDepth);
        }
    }

    /// <summary>Stato di fusione dei colori.</summary>
    public class BlendState
    {
        public static readonly BlendState Opaque = new BlendState();
        public static readonly BlendState AlphaBlend = new BlendState();
    }

    /// <summary>Stato di rasterizzazione.</summary>
    public class RasterizerState
    {
        public CullMode CullMode { get; set; }
    }

    /// <summary>Stato di campionamento delle texture.</summary>
    public class SamplerState
    {
        public TextureAddressMode AddressU { get; set; }
        public TextureAddressMode AddressV { get; set; }
    }

    /// <summary>Stati di campionamento per indice di texture.</summary>
    public sealed class SamplerStateCollection
    {
        /// <summary>
        /// Every slot starts as null; XNA starts each with the LinearWrap sampler.
        /// </summary>
        readonly SamplerState[] m_ss = new SamplerState[16];

        public SamplerState this[int index]
        {
            get { return m_ss[index]; }
            set { m_ss[index] = value; }
        }
    }

    /// <summary>Dispositivo grafico: conserva stati e buffer impostati, non disegna.</summary>
    public class GraphicsDevice
    {
        readonly SamplerStateCollection m_ss = new SamplerStateCollection();
        VertexBuffer m_vb;

        public GraphicsDevice()
        {
            BlendState = BlendState.Opaque;
            // The new state's CullMode is the enum default None; XNA starts a device with
            // counter-clockwise culling.
            RasterizerState = new RasterizerState();
        }

        public Viewport Viewport { get; set; }
        public BlendState BlendState { get; set; }
        public RasterizerState RasterizerState { get; set; }
        public SamplerStateCollection SamplerStates { get { return m_ss; } }
        public IndexBuffer Indices { get; set; }

        public void SetVertexBuffer(VertexBuffer vertexBuffer)
        {
            m_vb = vertexBuffer;
        }

        public void DrawIndexedPrimitives(PrimitiveType primitiveType, int baseVertex, int minVertexIndex,
            int numVertices, int startIndex, int primitiveCount)
        {
            // Only checks that both buffers are set and draws nothing, unlike XNA, which renders
            // the primitives.
            if (m_vb == null || Indices == null)
            {
                throw new InvalidOperationException("Vertex buffer o index buffer non impostato.");
            }
        }

        public void DrawUserPrimitives<T>(PrimitiveType primitiveType, T[] vertexData, int vertexOffset,
            int primitiveCount) where T : struct, IVertexType
        {
            // Only the null check is made; unlike XNA, nothing is drawn.
            if (vertexData == null)
            {
                throw new ArgumentNullException("vertexData");
            }
        }
    }

    /// <summary>Buffer di vertici: conserva una copia dei dati.</summary>
    public class VertexBuffer : IDisposable
    {
        Array m_dati;

        public VertexBuffer(GraphicsDevice graphicsDevice, VertexDeclaration vertexDeclaration, int vertexCount,
            BufferUsage usage)
        {
            VertexCount = vertexCount;
        }

        public int VertexCount { get; private set; }

        public void SetData<T>(T[] data) where T : struct
        {
            if (data.Length > VertexCount)
            {
                throw new ArgumentOutOfRangeException("data");
            }
            m_dati = (T[])data.Clone();
        }

        public void Dispose()
        {
            m_dati = null;
        }
    }

    /// <summary>Buffer di indici a 16 o 32 bit: conserva una copia dei dati.</summary>
    public class IndexBuffer : IDisposable
    {
        Array m_dati;

        public IndexBuffer(GraphicsDevice graphicsDevice, Type indexType, int indexCount, BufferUsage usage)
        {
            if (indexType != typeof(short) && indexType != typeof(ushort) &&
                indexType != typeof(int) && indexType != typeof(uint))
            {
                throw new ArgumentException("Tipo di indice non valido.", "indexType");
            }
            IndexCount = indexCount;
        }

        public int IndexCount { get; private set; }

        public void SetData<T>(T[] data) where T : struct
        {
            if (data.Length > IndexCount)
            {
                throw new ArgumentOutOfRangeException("data");
            }
            m_dati = (T[])data.Clone();
        }

        public void Dispose()
        {
            m_dati = null;
        }
    }

    /// <summary>Texture 2D: conserva i pixel che le sono dati.</summary>
    public class Texture2D
    {
        Array m_dati;

        public Texture2D(GraphicsDevice graphicsDevice, int width, int height)
        {
            Width = width;
            Height = height;
        }

        public int Width { get; private set; }
        public int Height { get; private set; }

        public void SetData<T>(T[] data) where T : struct
        {
            if (data.Length != Width * Height)
            {
                throw new ArgumentException("Numero di pixel diverso da Width * Height.", "data");
            }
            m_dati = (T[])data.Clone();
        }

        public void GetData<T>(T[] data) where T : struct
        {
            T[] src = m_dati as T[];
            if (src == null)
            {
                throw new InvalidOperationException("Texture senza dati del tipo richiesto.");
            }
            Array.Copy(src, data, Math.Min(src.Length, data.Length));
        }
    }
}
