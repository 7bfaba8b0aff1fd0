/*
 * A multiline text box that keeps a padding value and turns it into an inner rectangle that it
 * sends to the native control through SendMessage. SetPadding stores the value, applies it, then
 * raises the padding-changed event whose handlers are kept through AddPaddingChanged. OnResize
 * reapplies the stored padding because the rectangle is computed from the current client size.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

public sealed partial class PaddedTextBox : TextBox
{
    private Padding padding;

    /// <summary>
    /// Private key under which padding-changed handlers are stored in the control's Events list.
    /// </summary>
    private readonly object paddingChangedKey = new object();

    [DllImport("user32.dll", EntryPoint = "SendMessage")]
    private static extern int SendMessage(IntPtr hWnd, int msg, IntPtr wParam, ref NativeRect rect);

    public PaddedTextBox()
    {
        Multiline = true;
    }

    public Padding GetPadding()
    {
        return padding;
    }

    public void SetPadding(Padding value)
    {
        padding = value;
        ApplyPadding(value);
        // Handlers run only after the native rectangle has been updated.
        OnPaddingChanged(EventArgs.Empty);
    }

    public void AddPaddingChanged(EventHandler handler)
    {
        Events.AddHandler(paddingChangedKey, handler);
    }

    public void RemovePaddingChanged(EventHandler handler)
    {
        Events.RemoveHandler(paddingChangedKey, handler);
    }

    protected override void OnResize(EventArgs e)
    {
        // Without this, a resize would leave the right and bottom insets measured from the old
        // client size.
        ApplyPadding(padding);
        base.OnResize(e);
    }

    protected void OnPaddingChanged(EventArgs e)
    {
        var eventHandler = Events[paddingChangedKey] as EventHandler;
        if (eventHandler != null)
        {
            eventHandler(this, e);
        }
    }

    private Padding ReadNativePadding()
    {
        var rc = default(NativeRect);
        var size = ClientSize;
        SendMessage(Handle, 178, IntPtr.Zero, ref rc);
        // Turns the native rectangle back into insets from each client edge, undoing ApplyPadding.
        return new Padding(rc.Left, rc.Top, size.Width - rc.Right, size.Height - rc.Bottom);
    }

    private void ApplyPadding(Padding value)
    {
        var rc = default(NativeRect);
        var size = ClientSize;
        rc.Left = value.Left;
        rc.Top = value.Top;
        // Right and Bottom are edges, not widths: a 200x50 client with padding 4 on every side
        // gives 4,4 to 196,46.
        rc.Right = size.Width - value.Right;
        rc.Bottom = size.Height - value.Bottom;
        SendMessage(Handle, 179, IntPtr.Zero, ref rc);
    }

    private partial struct NativeRect
    {
        public int Left;
        public int Top;
        public int Right;
        public int Bottom;

        public static explicit operator Rectangle(NativeRect rect)
        {
            return rect.ToRectangle();
        }

        public static explicit operator NativeRect(Rectangle rect)
        {
            return FromRectangle(rect);
        }

        public override string ToString()
        {
            return "Left = " + Left + " Top " + Top + " Right " + GetWidth() + " Bottom " + GetHeight();
        }
    }
}
