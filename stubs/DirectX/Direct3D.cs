// Stand-in for Managed DirectX 1.1 (Microsoft.DirectX.Direct3D), written for this project: the device holds its state and the vertices handed to it, and draws nothing.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.DirectX.Direct3D
{
    public enum DeviceType { Hardware = 1 }
    [Flags] public enum CreateFlags { HardwareVertexProcessing = 64 }
    [Flags] public enum ClearFlags { Target = 1, ZBuffer = 2 }
    public enum SwapEffect { Copy = 3 }
    public enum DepthFormat { D16 = 80 }
    [Flags] public enum Usage { None = 0 }
    public enum Pool { Default = 0 }
    [Flags] public enum LockFlags { None = 0 }
    public enum PrimitiveType { LineList = 2, TriangleList = 4 }
    public enum LightType { Point = 1 }
    [Flags] public enum VertexFormats { None = 0, Position = 2, Normal = 16, Diffuse = 64 }

    public class PresentParameters
    {
        public bool Windowed;
        public SwapEffect SwapEffect;
        public bool EnableAutoDepthStencil;
        public DepthFormat AutoDepthStencilFormat;
    }

    public struct Material
    {
        public Color Diffuse { get; set; }
        public Color Ambient { get; set; }
    }

    public class CustomVertex
    {
        public struct PositionColored
        {
            public const VertexFormats Format = VertexFormats.Position | VertexFormats.Diffuse;
        }

        public struct PositionNormalColored
        {
            public const VertexFormats Format = VertexFormats.Position | VertexFormats.Normal | VertexFormats.Diffuse;
            public float X, Y, Z, Nx, Ny, Nz;
            public int Color;

            public PositionNormalColored(float xvalue, float yvalue, float zvalue, float nxvalue, float nyvalue, float nzvalue, int c)
            {
                X = xvalue; Y = yvalue; Z = zvalue; Nx = nxvalue; Ny = nyvalue; Nz = nzvalue; Color = c;
            }
        }
    }

    public class Light
    {
        public LightType Type { get; set; }
        public Vector3 Position { get; set; }
        public Color Ambient { get; set; }
        public float Attenuation0 { get; set; }
        public float Attenuation1 { get; set; }
        public float Range { get; set; }
        public bool Enabled { get; set; }
    }

    public class Lights
    {
        readonly Light[] luci = new Light[8];
        public Light this[int index]
        {
            get { return luci[index] ?? (luci[index] = new Light()); }
        }
    }

    public class Transforms
    {
        public Matrix World { get; set; } = Matrix.Identity;
        public Matrix View { get; set; } = Matrix.Identity;
        public Matrix Projection { get; set; } = Matrix.Identity;
    }

    public class RenderStates
    {
        public bool Lighting { get; set; }
    }

    public class Device : IDisposable
    {
        public Transforms Transform { get; } = new Transforms();
        public RenderStates RenderState { get; } = new RenderStates();
        public Lights Lights { get; } = new Lights();
        public VertexFormats VertexFormat { get; set; }

        /// <summary>
        /// All arguments are ignored and construction never fails here, whereas Managed DirectX
        /// creates a real device and throws when it cannot be created.
        /// </summary>
        public Device(int adapter, DeviceType deviceType, Control renderWindow, CreateFlags behaviorFlags, params PresentParameters[] presentationParameters) { }

        public void Clear(ClearFlags flags, Color color, float zdepth, int stencil) { }
        public void BeginScene() { }
        public void EndScene() { }
        public void Present() { }
        public void SetStreamSource(int streamNumber, VertexBuffer streamData, int offsetInBytes) { }
        public void DrawPrimitives(PrimitiveType primitiveType, int startVertex, int primitiveCount) { }
        public void Dispose() { }
    }

    public class VertexBuffer : IDisposable
    {
        public Array Data { get; private set; }

        public VertexBuffer(Type typeVertexType, int numVerts, Device device, Usage usage, VertexFormats vertexFormat, Pool pool) { }

        /// <summary>
        /// Keeps a reference to the caller's array rather than copying it into buffer memory as
        /// Managed DirectX does, so later changes to that array show through Data; offset and flags
        /// are ignored.
        /// </summary>
        public void SetData(object data, int lockAtOffset, LockFlags flags)
        {
            Data = (Array)data;
        }

        public void Dispose()
        {
            Data = null;
        }
    }
}
