/*
 * Paints a Windows Forms button entirely by itself: a raised face with a light bevel when up, a
 * shifted face when pressed, and centred text with the hotkey letter underlined. The mouse, focus
 * and enabled overrides set private flags and call Invalidate. OnPaint reads those flags to pick
 * the up or down face and either the thick border or thin outlines, then draws the text in every
 * case. Hovering shows the tpText string as a tooltip through Tp.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace OblaRo
{
    public class GARMETIXBtn : System.Windows.Forms.Button
    {
        // Create an inherited Button with the required properties

        //UserControl overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // components is the container that InitializeComponent passes to the ToolTip, so
            // disposing it also disposes Tp.
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        //Required by the Windows Form Designer


        private System.ComponentModel.IContainer components;






        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            Tp = new System.Windows.Forms.ToolTip(components);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = Color.Brown;
        }

        /// <summary>
        /// Tp is created with the components container; OnMouseHover assigns its text.
        /// </summary>
        private System.Windows.Forms.ToolTip Tp;
        /// <summary>
        /// MouseIsDown is true from a mouse-down until the matching mouse-up, and selects the
        /// pressed face in OnPaint.
        /// </summary>
        bool MouseIsDown = false;
        /// <summary>
        /// mouseOver follows the Enter and Leave events, while MouseIsOver below comes from the
        /// bounds test in OnMouseMove; OnPaint needs both to be true before it can draw a hover or
        /// pressed state.
        /// </summary>
        bool mouseOver = false;
        bool IsFocused = false;
        bool MouseIsOver = false;
        string _tpText;
        /// <summary>
        /// isEnabled mirrors Enabled, and its false value makes the up face, the border and the
        /// text use grey tones.
        /// </summary>
        bool isEnabled = true;
        bool isclicked;
        /// <summary>
        /// UserPaint leaves all drawing to OnPaint, and double buffering keeps the frequent
        /// Invalidate calls from flickering. ResizeRedraw repaints the whole control on resize
        /// because every shape is computed from Width and Height.
        /// </summary>
        public GARMETIXBtn() : base()
        {

            //This call is required by the Windows Form Designer.
            this.InitializeComponent();
            //Add any initialization after the InitializeComponent() call
            base.SetStyle(ControlStyles.ResizeRedraw, true);
            base.SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer, true);

        }

        protected override void OnMouseHover(EventArgs e)
        {

            // The tooltip text is set again on each hover, so a new tpText value shows from the
            // next hover onward.
            Tp.SetToolTip(this, tpText);
        }
        protected override void OnMouseDown(MouseEventArgs mevent)
        {

            MouseIsDown = true;
            Invalidate();
            base.OnMouseDown(mevent);
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {

            MouseIsDown = false;
            isclicked = false;
            Invalidate();
            base.OnMouseUp(e);
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            // The edge pixels count as outside: with Width 75, an X of 0 or 75 gives false, while
            // 1 through 74 give true. The non-short-circuit | evaluates every test, but the result
            // is the same.
            if (e.X <= 0 | (e.X >= Width) | e.Y <= 0 | e.Y >= Height)
            {
                MouseIsOver = false;
            }
            else
            {
                MouseIsOver = true;
            }

            Invalidate();
            base.OnMouseMove(e);
        }
        protected override void OnMouseEnter(EventArgs e)
        {

            mouseOver = true;
            // Entering also sets IsFocused, so the hover border appears without keyboard focus.
            IsFocused = true;
            Invalidate();
            base.OnMouseEnter(e);
        }
        protected override void OnMouseLeave(EventArgs e)
        {

            mouseOver = false;
            MouseIsOver = false;
            IsFocused = false;
            Invalidate();
            base.OnMouseLeave(e);
        }
        protected override void OnGotFocus(EventArgs e)
        {

            if (mouseOver)
            {
                IsFocused = true;
            }
            else
            {
                IsFocused = false;
            }
            // IsFocused ends true after gaining focus whatever mouseOver held, and the repaint
            // then shows that state.
            IsFocused = true;
            Invalidate();
            base.OnGotFocus(e);
        }
        protected override void OnLostFocus(EventArgs e)
        {

            IsFocused = false;
            Invalidate();
            base.OnLostFocus(e);
        }
        protected override void OnClick(EventArgs e)
        {

            // No Invalidate is called here; the repaint comes from the mouse-up and focus
            // handlers.
            isclicked = true;
            IsFocused = true;
            base.OnClick(e);
        }

        protected override void OnPaint(PaintEventArgs pevent)
        {
            if (mouseOver)
            {
                // The pressed face is drawn only while the pointer is inside both tests, the
                // button is held and IsFocused is set. Inside but not held gives the thick border,
                // and without focus it gives thin outlines.
                if (MouseIsOver)
                {
                    if (MouseIsDown & IsFocused)
                    {
                        // button is down, flip it.
                        DrawButtonDown(pevent.Graphics);
                        // undraw border
                        UndrawBorder(pevent.Graphics);
                    }
                    else if (IsFocused)
                    {
                        // button is up, draw border
                        DrawButtonUp(pevent.Graphics);
                        drawBorder(pevent.Graphics);
                    }
                    else
                    {
                        // draw button up but no border
                        DrawButtonUp(pevent.Graphics);
                        // no border
                        UndrawBorder(pevent.Graphics);
                    }
                }
                else
                {
                    DrawButtonUp(pevent.Graphics);
                    UndrawBorder(pevent.Graphics);
                }
            }
            else if (IsFocused)
            {
                // With the pointer outside but IsFocused set, the pressed face is drawn once.
                // IsFocused is then cleared and a repaint is queued, so the next paint takes the
                // plain up-face branch unless a mouse or focus event sets a flag first.
                DrawButtonDown(pevent.Graphics);
                UndrawBorder(pevent.Graphics);
                IsFocused = false;
                Invalidate();
            }
            else
            {

                DrawButtonUp(pevent.Graphics);
                UndrawBorder(pevent.Graphics);
            }
            // Draw text

            drawtext(pevent.Graphics);
        }
        /// <summary>
        /// The shadow fills the whole control, and the face is inset by size+1 from the top-left.
        /// For a 75x23 button the face sits at (8,8) and is 58x6, with no light bevel, so the
        /// button looks sunk.
        /// </summary>
        void DrawButtonDown(Graphics gr)
        {
            Brush shadow = new SolidBrush(Color.FromArgb(159, 155, 138));
            Brush upper = new SolidBrush(Color.FromArgb(219, 216, 196));


            //size of "step"
            int size = 7;


            gr.FillRectangle(shadow, 0, 0, Width, Height);
            gr.DrawRectangle(Pens.Black, 0, 0, Width, Height);
            gr.DrawRectangle(Pens.Black, 1, 1, Width, Height);

            // Width-10-size gives the same face size as DrawButtonUp's Width-3-2*size; only the
            // bevel and outlines differ.
            gr.FillRectangle(upper, 1 + size, 1 + size, Width - 10 - size, Height - 10 - size);
            shadow.Dispose();
            upper.Dispose();

        }
        /// <summary>
        /// The shadow fill comes first, then the face and then the light polygon, each painting
        /// over the last. This order leaves shadow showing only on the right and bottom.
        /// </summary>
        void DrawButtonUp(Graphics gr)
        {
            int size;
            Point[] points;
            Brush shadow;
            Brush upper;
            Brush light;

            // enabled!
            if (isEnabled)
            {
                shadow = new SolidBrush(Color.FromArgb(159, 155, 138));
                upper = new SolidBrush(Color.FromArgb(219, 216, 196));
                light = new SolidBrush(Color.White);
            }
            // disabled
            else
            {
                shadow = new SolidBrush(Color.FromArgb(190, 190, 190));
                upper = new SolidBrush(Color.FromArgb(218, 218, 218));
                light = new SolidBrush(Color.FromArgb(233, 233, 233));
            }
            //size of "step"
            size = 7;

            // draw black border
            gr.DrawRectangle(Pens.Black, 0, 0, Width, Height);

            // big shadow
            gr.FillRectangle(shadow, 0, 0, Width, Height);

            // upper part of button
            gr.FillRectangle(upper, 1 + size, 1 + size, Width - 3 - 2 * size, Height - 3 - 2 * size);

            // light is a bit complicated, it's full of points.
            // points
            // after this routine, light is the part that is painted with light light
            Point p1 = new Point(2, 2);
            // The six points trace an L-shaped bevel from the outer top and left edges in to the
            // face corner. For 75x23 they are (2,2), (72,2), (64,8), (8,8), (8,12) and (2,20).
            Point p2 = new Point(Width - 3, 2);
            Point p3 = new Point(Width - 4 - size, size + 1);
            Point p4 = new Point(size + 1, size + 1);
            Point p5 = new Point(size + 1, Height - 4 - size);
            Point p6 = new Point(2, Height - 3);

            // pass points to array
            points = new Point[6] { p1, p2, p3, p4, p5, p6 };

            // Draw white "light"
            gr.FillPolygon(light, points);
            shadow.Dispose();
            upper.Dispose();
            light.Dispose();
        }

        /// <summary>
        /// Draws the 3-pixel focus border in black, or in grey when the button is disabled.
        /// </summary>
        void drawBorder(Graphics gr)
        {
            Pen borderPen;
            // enabled

            if (isEnabled)
            {
                borderPen = new Pen(Color.Black, 3.0f);
            }

            else
            {


                borderPen = new Pen(Color.Gray, 3.0f);
            }

            // draw rectangle
            gr.DrawRectangle(borderPen, 0, 0, Width - 1, Height - 1);
            borderPen.Dispose();
        }
        void UndrawBorder(Graphics gr)
        {
            Pen black = new Pen(Color.Black, 1.0f);
            Pen white = new Pen(Color.White, 1.0f);

            // With the pointer inside, a white outer outline replaces the black one. Both cases
            // add a black inner rectangle inset by 3, which covers pixels 3 through Width-4.
            if (MouseIsOver)
            {
                gr.DrawRectangle(white, 0, 0, Width - 1, Height - 1);
                gr.DrawRectangle(black, 3, 3, Width - 7, Height - 7);
            }

            else
            {
                gr.DrawRectangle(black, 0, 0, Width - 1, Height - 1);
                gr.DrawRectangle(black, 3, 3, Width - 7, Height - 7);
            }
            black.Dispose();
            white.Dispose();



        }
        private void drawtext(Graphics gr)
        {
            // draws text
            RectangleF rec;
            StringFormat sf;
            Brush brush;
            SizeF size;


            // To be enabled, &E has to be in text, so remove '&'
            string newText = Text.Replace("&", "");
            // center text, get size first
            size = gr.MeasureString(newText, this.Font);
            // enabled-daling 
            if (isEnabled)
            {
                // ForeColor is set to brown in InitializeComponent unless a caller changes it.
                brush = new SolidBrush(ForeColor);
            }
            else
            {
                brush = new SolidBrush(Color.Gray);
            }

            // the button size

            Rectangle thebutton = ClientRectangle;

            // The left edge is offset by half the spare width; a 75-pixel client with 30-pixel
            // text starts at 22.5. Text wider than the control gets a negative offset and
            // overflows equally on both sides.
            rec = new RectangleF(thebutton.Left + (ClientRectangle.Width - size.Width) / 2, thebutton.Top + (ClientRectangle.Height - size.Height) / 2, size.Width, size.Height);
            sf = new StringFormat();
            // show hotkey prefix, for Ctrl+-keyboardshorts the &-hmm
            sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;

            // draw
            gr.DrawString(Text, this.Font, brush, rec, sf);
            brush.Dispose();
            sf.Dispose();

        }
        /// <summary>
        /// tpText is plain storage and is read only when the mouse hovers.
        /// </summary>
        public string tpText
        {
            get
            {
                return _tpText;
            }
            set
            {
                _tpText = value;
            }
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            // The base handler runs first, then isEnabled is synced and a repaint picks the
            // enabled or grey brushes. DrawButtonDown uses its fixed colours either way.
            base.OnEnabledChanged(e);
            if (Enabled == true)
            {
                isEnabled = true;
            }
            else
            {
                isEnabled = false;
            }
            Invalidate();
        }
    }
}
