/*
 * Draws a scaled preview of one label layout template: a white page area with a black, slightly
 * rounded outline for each panel. UpdateTemplate only stores the template, so the caller must call
 * Refresh for OnPaint to draw it. OnPaint maps page units to control pixels and steps a position
 * across the grid of panels, calling AddBorder for each. AddBorder builds each outline path
 * through GetRoundedRect and, for very flat or narrow panels, through GetCapsule.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Linq;
using System.Windows.Forms;
using LabelCreator;

namespace lorviNor.pDesigner
{
    public class templatePreview : UserControl
    {
        /// <summary>
        /// Null until UpdateTemplate is first called, and while it is null OnPaint draws only the
        /// base background.
        /// </summary>
        LabelLayoutTemplate layout;
        private IContainer components;
        public templatePreview()
        {
            InitializeComponent();
        }

        public void UpdateTemplate(LabelLayoutTemplate template)
        {
            layout = template;
        }

        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);

            if (layout != null)
            {
                // With a zero or negative count there are no panels to draw, and the white page is
                // skipped as well.
                if (layout.NumPanelsHorizontal < 1 || layout.NumPanelsVertical < 1)
                {
                    return;
                }

                int rowsDone = 0;
                int panelsInRow = 0;

                // X and Y are scaled independently, so the page always fills the control and its
                // aspect ratio follows the control's shape. For example, a 225-pixel-wide control
                // and a page width of 210 give a scaleX of about 1.071, and a horizontal page
                // margin of 10 becomes a panelX of 10 after truncation.
                float scaleX = (float)this.Size.Width / layout.PageSizeHorizontal;
                float scaleY = (float)this.Size.Height / layout.PageSizeVertical;

                int panelX = (int)(layout.PageMarginHorizontal * scaleX);
                int panelY = (int)(layout.PageMarginVertical * scaleY);
                
                Graphics gfx = pe.Graphics;
                               
                SolidBrush whiteBrush = new SolidBrush(Color.White);
                gfx.FillRectangle(whiteBrush, 0, 0, (scaleX * layout.PageSizeHorizontal), (scaleY * layout.PageSizeVertical));
                // Panels are laid out row by row. panelsInRow counts panels in the current row; when
                // it reaches NumPanelsHorizontal, x returns to the left margin and y moves down
                // one panel height plus the vertical gap.
                for (int i = 0; i < layout.NumPanelsHorizontal * layout.NumPanelsVertical; i++)
                {
                    panelsInRow++;

                    AddBorder(ref gfx, panelX, panelY, (int)(layout.PanelSizeHorizontal*scaleX), (int)(layout.PanelSizeVertical*scaleY), 1); //edge border

                    if (panelsInRow == layout.NumPanelsHorizontal)
                    {
                        panelX = (int)(layout.PageMarginHorizontal * scaleX);
                        // Each step is truncated to whole pixels, so rounding error can add up
                        // across rows and columns.
                        panelY = panelY + (int)(layout.PanelMarginVertical * scaleY + layout.PanelSizeVertical*scaleY);
                        rowsDone++;
                        panelsInRow = 0;
                    }
                    else
                    {
                        panelX = panelX + (int)(layout.PanelMarginHorizontal * scaleX + layout.PanelSizeHorizontal*scaleX);
                    }
                }
            }
        }


        /// <summary>
        /// Builds a closed path from four corner arcs. GraphicsPath joins consecutive arcs in one
        /// figure with straight lines, and those lines form the sides. The arc rectangle starts at
        /// the top-left corner and is moved clockwise to each corner in turn.
        /// </summary>
        private GraphicsPath GetRoundedRect(RectangleF baseRect, float radius)
        {
            // if corner radius is less than or equal to zero, 
            // return the original rectangle 
            if (radius <= 0.0f)
            {
                GraphicsPath mPath = new GraphicsPath();
                mPath.AddRectangle(baseRect);
                mPath.CloseFigure();
                return mPath;
            }
            // if the corner radius is greater than or equal to 
            // half the width, or height (whichever is shorter) 
            // then return a capsule instead of a lozenge 
            if (radius >= (Math.Min(baseRect.Width, baseRect.Height)) / 2.0)
            {
               // A radius this large would make opposite corner arcs meet or overlap, so the shape
               // gets fully rounded ends instead.
               return GetCapsule(baseRect);
            }
            // create the arc for the rectangle sides and declare 
            // a graphics path object for the drawing 
            float diameter = radius * 2.0F;
            SizeF sizeF = new SizeF(diameter, diameter);
            RectangleF arc = new RectangleF(baseRect.Location, sizeF);
            GraphicsPath path = new GraphicsPath();

            // top left arc 
            path.AddArc(arc, 180, 90);

            // top right arc 
            arc.X = baseRect.Right - diameter;
            path.AddArc(arc, 270, 90);

            // bottom right arc 
            arc.Y = baseRect.Bottom - diameter;
            path.AddArc(arc, 0, 90);

            // bottom left arc
            arc.X = baseRect.Left;
            path.AddArc(arc, 90, 90);

            path.CloseFigure();
            return path;
        }

        /// <summary>
        /// The rectangle is shrunk by borderWidth so the right and bottom strokes stay inside the
        /// panel's area. The corner radius is a twentieth of the shrunk width, so a 100-pixel panel
        /// gives a 99-pixel rectangle and a radius of 4.95. A capsule results only when the shrunk
        /// height is at most a tenth of the width, for example 99 by 7, since 4.95 is at least 3.5.
        /// </summary>
        protected void AddBorder(ref Graphics graphicsObj, int locationx, int locationy, int imageWidth, int imageheight, int borderWidth)
        {
            Pen myPen = new Pen(new SolidBrush(Color.Black)); 
            myPen.Width = borderWidth;

            RectangleF rect = new RectangleF(locationx, locationy, imageWidth - borderWidth, imageheight - borderWidth);
            GraphicsPath rectPath = GetRoundedRect(rect, (rect.Width/20));
            graphicsObj.DrawPath(myPen, rectPath); 
        }

        /// <summary>
        /// Uses the shorter side as the diameter of two half circles placed at the ends, and equal
        /// sides give a circle.
        /// </summary>
        private GraphicsPath GetCapsule(RectangleF baseRect)
        {
            float diameter;
            RectangleF arc;
            GraphicsPath path = new GraphicsPath();
            try
            {
                if (baseRect.Width > baseRect.Height)
                {
                    // return horizontal capsule 
                    diameter = baseRect.Height;
                    SizeF sizeF = new SizeF(diameter, diameter);
                    arc = new RectangleF(baseRect.Location, sizeF);
                    // Sweeps 180 degrees from the bottom, through the left side, to the top. The
                    // right arc then continues from the top, through the right side, back down.
                    path.AddArc(arc, 90, 180);
                    arc.X = baseRect.Right - diameter;
                    path.AddArc(arc, 270, 180);
                }
                else if (baseRect.Width < baseRect.Height)
                {
                    // return vertical capsule 
                    diameter = baseRect.Width;
                    SizeF sizeF = new SizeF(diameter, diameter);
                    arc = new RectangleF(baseRect.Location, sizeF);
                    // In the vertical case, the top arc runs from the left side over the top, and
                    // the bottom arc runs from the right side under the bottom.
                    path.AddArc(arc, 180, 180);
                    arc.Y = baseRect.Bottom - diameter;
                    path.AddArc(arc, 0, 180);
                }
                else
                {
                    //return circle 
                    path.AddEllipse(baseRect);
                }
            }
            catch (Exception)
            {
                // If building the arcs throws, the path falls back to an ellipse that fills the
                // rectangle, and the finally block closes whichever figure was added.
                path.AddEllipse(baseRect);
            }
            finally
            {
                path.CloseFigure();
            }
            return path;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The default size is only a starting point, because the designer form docks this control
        /// to fill its group box.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // templatePreview
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Name = "templatePreview";
            this.Size = new Size(225, 246);
            this.ResumeLayout(false);
        }
    }
}
