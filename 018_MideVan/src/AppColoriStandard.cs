/*
 * Provides four fixed colours, each fully opaque (alpha 255), as read-only static properties. Each
 * getter builds its value with Color.FromArgb on every call, so callers cannot change the shared
 * value.
 */
using System.Drawing;

namespace MideVan
{
    public static class AppColoriStandard
    {
        public static Color ColoreTerrenoNonCoesivo
        {
            get
            {
                return Color.FromArgb(255, 255, 255, 157);
            }
        }
        public static Color ColoreTerrenoCoesivo
        {
            get
            {
                return Color.FromArgb(255, 255, 160, 66);
            }
        }
        public static Color ColoreTerrenoOrganico
        {
            get
            {
                return Color.FromArgb(255, 198, 181, 0);
            }
        }
        public static Color ColoreRoccia
        {
            get
            {
                return Color.FromArgb(255, 215, 215, 215);
            }
        }
    }
}
