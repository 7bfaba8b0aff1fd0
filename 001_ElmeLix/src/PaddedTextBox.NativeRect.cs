/*
 * Converts between the native edge-based rectangle and System.Drawing.Rectangle. Width and height
 * are derived from the edges; for example, Left 6 and Right 194 give width 188.
 */
using System.Drawing;

public sealed partial class PaddedTextBox
{
    private partial struct NativeRect
    {
        public Rectangle ToRectangle()
        {
            return Rectangle.FromLTRB(Left, Top, Right, Bottom);
        }

        public static NativeRect FromRectangle(Rectangle rect)
        {
            return new NativeRect { Left = rect.Left, Top = rect.Top, Right = rect.Right, Bottom = rect.Bottom };
        }

        public int GetWidth()
        {
            return Right - Left;
        }

        public int GetHeight()
        {
            return Bottom - Top;
        }
    }
}
