// Stand-in for XNA 4 (Microsoft.Xna.Framework.Graphics), written for this project: the enumerations the callers name.
namespace Microsoft.Xna.Framework.Graphics
{
    /// <summary>
    /// XNA's LineStrip is 3, after TriangleStrip and LineList; here it is 1.
    /// </summary>
    public enum PrimitiveType
    {
        TriangleList,
        LineStrip
    }

    public enum BufferUsage
    {
        None,
        WriteOnly
    }

    public enum CullMode
    {
        None,
        CullClockwiseFace,
        CullCounterClockwiseFace
    }

    public enum TextureAddressMode
    {
        Wrap,
        Clamp,
        Mirror
    }

    public enum SpriteEffects
    {
        None
    }

    public enum VertexElementFormat
    {
        Vector2,
        Vector3,
        Color
    }

    public enum VertexElementUsage
    {
        Position,
        Normal,
        Color,
        TextureCoordinate
    }
}
