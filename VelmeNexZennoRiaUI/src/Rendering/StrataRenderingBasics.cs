using System;
using System.Collections.Generic;
using System.Text;
using System.Drawing;
using System.Drawing.Drawing2D;
using VelmeNex.ZennoRia.UI.Rendering.Enums;
using VelmeNex.ZennoRia.UI.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using VelmeNex.ZennoRia.UI.Rendering.Sorting;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace VelmeNex.ZennoRia.UI.Rendering
{
    public static class StrataRenderingBasics
    {
        /// <summary>
        /// This is the inset in pixels between the plus/minus button edge and its sign.
        /// </summary>
        public const int BUFFER = 2;
        [DllImport("user32.dll")]
        private extern static IntPtr SetFocus(IntPtr hWnd);

        /// <summary>
        /// These fields hold the shared glyph sizes, read on every draw and changed through the
        /// properties below.
        /// </summary>
        private static Size _CheckBoxSize = new Size(12, 12);
        private static Size _RadioButtonSize = new Size(12, 12);
        #region Private Utility Methods
        internal static void DrawCheckBoxCheck(Graphics dc, Rectangle bounds, bool grayScale)
        {
            // The check starts halfway down the left edge, dips to one third of the width at the
            // bottom, and ends at the top-right. For a 12-pixel box, the inner area is 8 pixels,
            // so the points are at y+4 and x+3.
            int midWayDiameter = (int)Math.Ceiling((double)bounds.Height / 2);
            int midX = (int)Math.Ceiling((double)bounds.Width / 3);
            // The graphics state is saved because SmoothingMode is changed for the stroke. It is
            // restored after drawing so the caller's setting comes back.
            GraphicsState storedGraphics = dc.Save();
            Pen checkPen = new Pen((grayScale ? Color.DarkGray : Color.Green), 2);

            dc.SmoothingMode = SmoothingMode.HighQuality;
            Point from = new Point(bounds.Left + 1, bounds.Top + midWayDiameter);
            Point mid = new Point(bounds.Left + midX, bounds.Bottom - 1);
            Point to = new Point(bounds.Right - 1, bounds.Top);

            dc.DrawLines(checkPen, new Point[] {
                    from,
                    mid,
                    to
                });

            checkPen.Dispose();
            dc.Restore(storedGraphics);
        }
        internal static void DrawCheckBoxFailedX(Graphics dc, Rectangle bounds, bool grayScale)
        {
            GraphicsState storedGraphics = dc.Save();
            Pen checkPen = new Pen((grayScale ? Color.DarkGray : Color.DarkRed), 2);

            dc.SmoothingMode = SmoothingMode.HighQuality;

            // The two diagonals are inset by one pixel so the 2-pixel pen stays inside the box.
            dc.DrawLines(checkPen, new Point[] {
                    new Point(bounds.X + 1, bounds.Top + 1),
                    new Point(bounds.Right - 1, bounds.Bottom - 1)
                }); //topLeft to bottomRight

            dc.DrawLines(checkPen, new Point[] {
                    new Point(bounds.Right - 1, bounds.Top + 1),
                    new Point(bounds.X + 1, bounds.Bottom - 1)
                }); //topRight to bottomLeft

            checkPen.Dispose();
            dc.Restore(storedGraphics);
        }
        internal static void DrawCheckBoxPartial(Graphics dc, Rectangle bounds, ApplicationThemeProperties ap, bool grayScale)
        {
            Pen partialPen = new Pen(ap.HeaderAlternateLineColor);
            // The theme gradient runs from the lighter to the darker of the two header colours,
            // whichever order the theme stores them in.
            Brush partialBrush = new LinearGradientBrush(bounds, (grayScale ? Color.Gray : GetColorByBrightness(true, ap.HeaderAlternateGradientBegin, ap.HeaderAlternateGradientEnd)),
                (grayScale ? Color.DarkGray : GetColorByBrightness(false, ap.HeaderAlternateGradientBegin, ap.HeaderAlternateGradientEnd)),
                LinearGradientMode.ForwardDiagonal);

            dc.FillRectangle(partialBrush, bounds);
            dc.DrawRectangle(partialPen, bounds);

            partialPen.Dispose();
            partialBrush.Dispose();
        }
        internal static void DrawCollapseButtonArrow(Graphics dc, Rectangle buttonArrowArea, StrataCollapsableButtonDirection buttonDirection, Color[] arrowColorPool)
        {
            // The arrow uses the darkest colour in the pool. The arrow is drawn twice: first with
            // a wider, translucent white pen as a halo, then with the solid pen on top, so the
            // halo shows around the edges.
            Pen arrowPen = new Pen(GetColorByBrightness(false, arrowColorPool), 3);
            Pen arrowFogPen = new Pen(Color.FromArgb(100, Color.White), 5);
            PointF[] arrowPoints;
            Rectangle arrowArea = buttonArrowArea;
            // SmoothingMode is set here without being saved. The caller is expected to save and
            // restore the graphics state around this call.
            dc.SmoothingMode = SmoothingMode.AntiAlias;

            if (buttonDirection == StrataCollapsableButtonDirection.Up)
            {
                arrowPoints = new PointF[]{new PointF(arrowArea.Left, arrowArea.Bottom), //left
                                           new PointF(arrowArea.Left+(arrowArea.Width/2f), arrowArea.Top), //middle
                                           new PointF(arrowArea.Right, arrowArea.Bottom)}; //right
            }
            else
            {
                arrowPoints = new PointF[]{new PointF(arrowArea.Left, arrowArea.Top), //left
                                           new PointF(arrowArea.Left+(arrowArea.Width/2f), arrowArea.Bottom), //middle
                                           new PointF(arrowArea.Right, arrowArea.Top)}; //right
            }

            dc.DrawLines(arrowFogPen, arrowPoints);
            dc.DrawLines(arrowPen, arrowPoints);

            arrowPen.Dispose();
            arrowFogPen.Dispose();
        }
        internal static void RenderGlyphImage(Graphics dc, Color glyphColor, Rectangle renderArea)
        {
            GraphicsPath gp = new GraphicsPath();
            SolidBrush sb = new SolidBrush(glyphColor);
            int left = 0;
            int top = 0;
            int width = 7;
            int height = 4;

            // The 7x4 glyph is centred in the area, rounding down. For a 17x20 area, the glyph
            // starts 5 pixels in and 8 pixels down.
            left = renderArea.Left + (Convert.ToInt32(Math.Floor((double)(renderArea.Width - width) / 2)));
            top = renderArea.Top + (Convert.ToInt32(Math.Floor((double)(renderArea.Height - height) / 2)));

            // This outlines a downward triangle: the top edge, a slant to a point 3 pixels in
            // along the bottom, then back to the start. CloseAllFigures closes the remaining edge.
            gp.AddLine(left, top, left + width, top);
            gp.AddLine(left + width, top, left + 3, top + height);
            gp.AddLine(left, top, left, top);

            gp.CloseAllFigures();

            dc.FillPath(sb, gp);

            gp.Dispose();
            sb.Dispose();
        }
        #endregion
        #region API Methods
        /// <summary>Converts a byte array to its hex representation.</summary>
        /// <param name="Bytes">Byte array to convert.</param>
        /// <returns>Hex string representation of the byte array.</returns>
        public static string ByteArrayToHexString(byte[] Bytes)
        {
            // An empty array gives an empty string.
            StringBuilder Result = new StringBuilder();
            string HexAlphabet = "0123456789ABCDEF";

            foreach (byte B in Bytes)
            {
                // The high nibble is written first, so the byte 0x3F becomes the characters "3F"
                // in upper case.
                Result.Append(HexAlphabet[B >> 4]);
                Result.Append(HexAlphabet[B & 0xF]);
            }

            return Result.ToString();
        }
        /// <summary>Converts a color to grayscale and returns a color.</summary>
        /// <param name="colorIn">Color to convert to grayscale.</param>
        /// <returns>Grayscale color result.</returns>
        public static Color ColorToGrayscale(Color colorIn)
        {
            // Grey uses 30% red, 59% green and 11% blue, truncated to an integer, and keeps the
            // alpha. For example, (200,100,50) gives 60+59+5.5 = 124.
            int grayScale = (int)((colorIn.R * 0.3) + (colorIn.G * 0.59) + (colorIn.B * 0.11));
            return Color.FromArgb(colorIn.A, grayScale, grayScale, grayScale);
        }
        /// <summary>Converts an array of colors to grayscale and returns the same number of grayscale colors.</summary>
        /// <param name="colorsIn">Colors to grayscale.</param>
        /// <returns>Grayscale color results.</returns>
        public static Color[] ColorsToGrayscale(Color[] colorsIn)
        {
            // The output has the same length and order as the input.
            List<Color> colorResult = new List<Color>();

            foreach (Color cIn in colorsIn)
            {
                colorResult.Add(ColorToGrayscale(cIn));
            }

            return colorResult.ToArray();
        }
        /// <summary>Create a region that keeps track of the parts of a scope that have changed and thus need updating.</summary>
        /// <param name="area">Area to make an invalidation region from.</param>
        /// <returns>An invalidation region covering the full area.</returns>
        public static Region CreateInvalidationRegion(Rectangle area)
        {
            return (new Region(area));
        }
        /// <summary>Create a path for use with progress bar fills.</summary>
        /// <param name="bounds">RectangleF bounds to use to render.</param>
        /// <param name="curve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <returns>A graphics path set to render accordingly.</returns>
        internal static GraphicsPath CreateProgressPartialPath(RectangleF bounds, int curve)
        {
            GraphicsPath shape = new GraphicsPath();

            // A curve of 0 means square corners. Only curves from 1 upward are clamped to the
            // minimum of 2.
            if (curve == 0)
            {
                shape.AddRectangle(bounds);
            }
            else
            {
                if (curve < 2)
                {
                    curve = 2;
                }

                // Only the left corners are rounded. The right edge stays square, so a partly
                // filled bar has a flat leading edge.
                shape.AddArc(new RectangleF(bounds.Left, bounds.Top, curve, curve), 180, 90); //top left

                shape.AddLine(bounds.Left + curve, bounds.Top, bounds.Right, bounds.Top); //top

                shape.AddLine(bounds.Right, bounds.Top, bounds.Right, bounds.Bottom); //right

                shape.AddLine(bounds.Right, bounds.Bottom, bounds.Left + curve, bounds.Bottom); //bottom

                shape.AddArc(new RectangleF(bounds.Left, bounds.Bottom - curve, curve, curve), 90, 90); //bottom left
            }

            shape.CloseAllFigures();

            return shape;
        }
        /// <summary>Take a drawing surface and render a rounded rectangle from it.</summary>
        /// <param name="bounds">Rectangle area to render with.</param>
        /// <param name="curve">Integer value for the corner curve.</param>
        /// <returns>A GraphicsPath for use with rendering.</returns>
        public static GraphicsPath CreateRoundedRectangle(Rectangle bounds, int curve)
        {
            return (CreateRoundedRectangle(new RectangleF(bounds.Left, bounds.Top, bounds.Width, bounds.Height), curve));
        }
        /// <summary>Take a drawing surface and render a rounded rectangle from it.</summary>
        /// <param name="bounds">RectangleF area to render with.</param>
        /// <param name="curve">Integer value for the corner curve.</param>
        /// <returns>A GraphicsPath for use with rendering.</returns>
        public static GraphicsPath CreateRoundedRectangle(RectangleF bounds, int curve)
        {
            GraphicsPath shape = new GraphicsPath();

            // Curves below 2 are raised to 2, so this overload always rounds all four corners.
            // Each arc's bounding square is the full curve, so the corner radius is half the
            // curve.
            if (curve < 2)
            {
                curve = 2;
            }

            shape.AddArc(new RectangleF(bounds.Left, bounds.Top, curve, curve), 180, 90); //top left

            // The straight edges start and end a full curve from the corners, which leaves a small
            // gap that the arcs bridge.
            shape.AddLine(bounds.Left + curve, bounds.Top, bounds.Right - curve, bounds.Top); //top

            shape.AddArc(new RectangleF(bounds.Right - curve, bounds.Top, curve, curve), 270, 90); //top right

            shape.AddLine(bounds.Right, bounds.Top + curve, bounds.Right, bounds.Bottom - curve); //right

            shape.AddArc(new RectangleF(bounds.Right - curve, bounds.Bottom - curve, curve, curve), 0, 90); //bottom right

            shape.AddLine(bounds.Left + curve, bounds.Bottom, bounds.Right - curve, bounds.Bottom); //bottom

            shape.AddArc(new RectangleF(bounds.Left, bounds.Bottom - curve, curve, curve), 90, 90); //bottom left

            shape.CloseAllFigures();

            return shape;
        }
        /// <summary>Generate a standard rectangle with rounded corners.  Which corners to be rounded are specified with the corners argument.</summary>
        /// <param name="bounds">RectangleF area to render on.</param>
        /// <param name="curve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <param name="corners">Which corners to round using the StrataRoundedCornerOptions enumeration.</param>
        /// <returns>GraphicsPath with the requested rectangle.</returns>
        public static GraphicsPath CreateRoundedRectangle(RectangleF bounds, int curve, StrataRoundedCornerOptions corners)
        {
            return (CreateRoundedRectangle(bounds, curve, corners, StrataRoundedCornerSidesToInclude.All, StrataRoundedCornerSideToStartOn.Left));
        }
        /// <summary>Generate a standard rectangle with rounded corners.  Which corners to be rounded are specified with the corners argument.</summary>
        /// <param name="bounds">RectangleF area to render on.</param>
        /// <param name="curve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <param name="corners">Which corners to round using the StrataRoundedCornerOptions enumeration.</param>
        /// <param name="sidesToInclude">If only wanting to draw certain sides, then those sides being drawn are specified here.  Still defaults to all, filling from the side requested by the sideToStartOn argument.</param>
        /// <param name="sideToStartOn">Side of the rectangle to start the build of the rounded rect.  The enumeration is ordered Left->Top->Right->Bottom for logical flow.</param>
        /// <returns>GraphicsPath with the requested rectangle.</returns>
        public static GraphicsPath CreateRoundedRectangle(RectangleF bounds, int curve, StrataRoundedCornerOptions corners,
            StrataRoundedCornerSidesToInclude sidesToInclude, StrataRoundedCornerSideToStartOn sideToStartOn)
        {
            GraphicsPath shape = new GraphicsPath();
            float curveLineBuffer = curve; //gets smaller based on the curve availability
            List<StrataRoundedCornerSideToStartOn> processOrderOfSides = new List<StrataRoundedCornerSideToStartOn>();

            //build a proper array of sides to draw from based on the start position
            int sideIndexer = (int)sideToStartOn;
            // This builds the four sides in clockwise order, starting at sideToStartOn and
            // wrapping past Bottom back to Left. For example, starting at Right gives Right,
            // Bottom, Left, Top. This relies on the enumeration values being 0 to 3 in Left, Top,
            // Right, Bottom order.
            for (int looper = 0; looper <= 3; looper++)
            {
                processOrderOfSides.Add((StrataRoundedCornerSideToStartOn)sideIndexer);

                //increment to the next side
                sideIndexer++;

                //if we are over the highest value, then we start over on the front
                if (sideIndexer > 3)
                {
                    sideIndexer = 0;
                }
            }

            // The curve is clamped after the side order is built and before the buffer is derived,
            // so a curve below 2 still yields a 2-pixel arc and a 1-pixel buffer.
            if (curve < 2)
            {
                curve = 2;
            }

            // The line offset is half the curve, using integer division. A curve of 5 gives a
            // buffer of 2, not 2.5, so the lines start slightly inside where the arc ends.
            curveLineBuffer = curve / 2;

            //the process is to do two things
            //1) add the curve path
            //2) start the next line based on the curveLineBuffer, if the corner is not found, then start the line at the corner
            foreach (StrataRoundedCornerSideToStartOn sideToStartWith in processOrderOfSides)
            {
                // Each side helper adds the arc for its leading corner and then, if that side is
                // included, the straight edge. The path segments therefore join in the order the
                // sides are visited.
                switch (sideToStartWith)
                {
                    case StrataRoundedCornerSideToStartOn.Left:
                        CreateRoundedRectangle_LeftSide(shape, bounds, curve, curveLineBuffer, corners, sidesToInclude);
                        break;
                    case StrataRoundedCornerSideToStartOn.Top:
                        CreateRoundedRectangle_TopSide(shape, bounds, curve, curveLineBuffer, corners, sidesToInclude);
                        break;
                    case StrataRoundedCornerSideToStartOn.Right:
                        CreateRoundedRectangle_RightSide(shape, bounds, curve, curveLineBuffer, corners, sidesToInclude);
                        break;
                    case StrataRoundedCornerSideToStartOn.Bottom:
                        CreateRoundedRectangle_BottomSide(shape, bounds, curve, curveLineBuffer, corners, sidesToInclude);
                        break;
                }
            }

            // The figure is closed only when every side is drawn. A partial outline stays open so
            // no closing edge is drawn across the missing sides.
            if (sidesToInclude == StrataRoundedCornerSidesToInclude.All)
            {
                shape.CloseAllFigures();
            }

            return shape;
        }
        private static void CreateRoundedRectangle_BottomSide(GraphicsPath shape, RectangleF bounds, int curve, float curveLineBuffer,
            StrataRoundedCornerOptions corners, StrataRoundedCornerSidesToInclude sidesToInclude)
        {
            float bottomLineEnd = 0;

            // The bottom edge is built from the bottom-right arc toward the left. When that corner
            // is not rounded, the line runs all the way to the corner.
            if ((corners & StrataRoundedCornerOptions.BottomRight) == StrataRoundedCornerOptions.BottomRight)
            {
                shape.AddArc(new RectangleF(bounds.Right - curve, bounds.Bottom - curve, curve, curve), 0, 90);

                bottomLineEnd = bounds.Right - curveLineBuffer;
            }
            else
            {
                bottomLineEnd = bounds.Right;
            }//end if

            if ((sidesToInclude & StrataRoundedCornerSidesToInclude.Bottom) == StrataRoundedCornerSidesToInclude.Bottom)
            {
                // If the far corner is rounded, the line stops short of it by the buffer, so the
                // next arc can pick up from there.
                if ((corners & StrataRoundedCornerOptions.BottomLeft) == StrataRoundedCornerOptions.BottomLeft)
                {
                    shape.AddLine(bounds.Left + curveLineBuffer, bounds.Bottom, bottomLineEnd, bounds.Bottom);
                }
                else
                {
                    shape.AddLine(bounds.Left, bounds.Bottom, bottomLineEnd, bounds.Bottom);
                }
            }
        }
        private static void CreateRoundedRectangle_LeftSide(GraphicsPath shape, RectangleF bounds, int curve, float curveLineBuffer,
            StrataRoundedCornerOptions corners, StrataRoundedCornerSidesToInclude sidesToInclude)
        {
            float leftLineEnd = 0;

            // The left side begins with the bottom-left arc and runs upward to the top.
            if ((corners & StrataRoundedCornerOptions.BottomLeft) == StrataRoundedCornerOptions.BottomLeft)
            {
                shape.AddArc(new RectangleF(bounds.Left, bounds.Bottom - curve, curve, curve), 90, 90);

                leftLineEnd = bounds.Bottom - curveLineBuffer;
            }
            else
            {
                leftLineEnd = bounds.Bottom;
            }//end if

            if ((sidesToInclude & StrataRoundedCornerSidesToInclude.Left) == StrataRoundedCornerSidesToInclude.Left)
            {
                if ((corners & StrataRoundedCornerOptions.TopLeft) == StrataRoundedCornerOptions.TopLeft)
                {
                    shape.AddLine(bounds.Left, leftLineEnd, bounds.Left, bounds.Top + curveLineBuffer);
                }
                else
                {
                    shape.AddLine(bounds.Left, leftLineEnd, bounds.Left, bounds.Top);
                }
            }
        }
        private static void CreateRoundedRectangle_RightSide(GraphicsPath shape, RectangleF bounds, int curve, float curveLineBuffer,
            StrataRoundedCornerOptions corners, StrataRoundedCornerSidesToInclude sidesToInclude)
        {
            float rightLineStart = 0;

            // The right side begins with the top-right arc and runs downward.
            if ((corners & StrataRoundedCornerOptions.TopRight) == StrataRoundedCornerOptions.TopRight)
            {
                shape.AddArc(new RectangleF(bounds.Right - curve, bounds.Top, curve, curve), 270, 90);

                rightLineStart = bounds.Top + curveLineBuffer;
            }
            else
            {
                rightLineStart = bounds.Top;
            }//end if

            if ((sidesToInclude & StrataRoundedCornerSidesToInclude.Right) == StrataRoundedCornerSidesToInclude.Right)
            {
                if ((corners & StrataRoundedCornerOptions.BottomRight) == StrataRoundedCornerOptions.BottomRight)
                {
                    shape.AddLine(bounds.Right, rightLineStart, bounds.Right, bounds.Bottom - curveLineBuffer);
                }
                else
                {
                    shape.AddLine(bounds.Right, rightLineStart, bounds.Right, bounds.Bottom);
                }
            }
        }
        private static void CreateRoundedRectangle_TopSide(GraphicsPath shape, RectangleF bounds, int curve, float curveLineBuffer,
            StrataRoundedCornerOptions corners, StrataRoundedCornerSidesToInclude sidesToInclude)
        {
            float topLineStart = 0;

            // The top side begins with the top-left arc and runs to the right.
            if ((corners & StrataRoundedCornerOptions.TopLeft) == StrataRoundedCornerOptions.TopLeft)
            {
                shape.AddArc(new RectangleF(bounds.Left, bounds.Top, curve, curve), 180, 90); //top left

                topLineStart = bounds.Left + curveLineBuffer;
            }
            else
            {
                topLineStart = bounds.Left;
            }//end if

            if ((sidesToInclude & StrataRoundedCornerSidesToInclude.Top) == StrataRoundedCornerSidesToInclude.Top)
            {
                if ((corners & StrataRoundedCornerOptions.TopRight) == StrataRoundedCornerOptions.TopRight)
                {
                    shape.AddLine(topLineStart, bounds.Top, bounds.Right - curveLineBuffer, bounds.Top);
                }
                else
                {
                    shape.AddLine(topLineStart, bounds.Top, bounds.Right, bounds.Top);
                }
            }
        }
        /// <summary>Creates a dithered image (degraded by half).</summary>
        /// <param name="imageToDither">Image to create dithered image from.</param>
        /// <returns>Dithered resulting image.</returns>
        public static Bitmap DitherImage(Image imageToDither)
        {
            // The image is cast to Bitmap, so it must already be a Bitmap instance.
            return (DitherImage((Bitmap)imageToDither));
        }
        /// <summary>Creates a dithered image (degraded by half).</summary>
        /// <param name="imageToDither">Image to create dithered image from.</param>
        /// <returns>Dithered resulting image.</returns>
        public static Bitmap DitherImage(Bitmap imageToDither)
        {
            Color pixelColor;
            // The result is a new bitmap of the same size. The source image is not changed.
            Bitmap imageResult = new Bitmap(imageToDither.Width, imageToDither.Height);

            for (int x = 0; x < imageToDither.Width; x++)
            {
                for (int y = 0; y < imageToDither.Height; y++)
                {
                    pixelColor = imageToDither.GetPixel(x, y);

                    // Only pixels where both x and y are even keep full opacity. Every other pixel
                    // has its alpha halved, so alpha 255 becomes 127 and fully transparent pixels
                    // stay at 0.
                    if (y % 2 == 0 && x % 2 == 0)
                    {
                        imageResult.SetPixel(x, y, pixelColor);
                    }
                    else
                    {
                        imageResult.SetPixel(x, y, Color.FromArgb((pixelColor.A == 0 ? 0 : (pixelColor.A / 2)), pixelColor));
                    }
                }
            }

            return (imageResult);
        }
        /// <summary>Check to see if a dither or grayscale is requested on the image and handle accordingly.</summary>
        /// <param name="image">Image to possibly manipulate.</param>
        /// <param name="dither">Whether to dither the image.</param>
        /// <param name="grayScale">Whether to gray scale the image.</param>
        /// <returns>Gray scaled or dithered image.</returns>
        public static Bitmap DitherOrGrayScaleImage(Image image, bool dither, bool grayScale)
        {
            return (DitherOrGrayScaleImage((Bitmap)image, dither, grayScale));
        }
        /// <summary>Check to see if a dither or grayscale is requested on the image and handle accordingly.</summary>
        /// <param name="image">Image to possibly manipulate.</param>
        /// <param name="dither">Whether to dither the image.</param>
        /// <param name="grayScale">Whether to gray scale the image.</param>
        /// <returns>Gray scaled or dithered image.</returns>
        public static Bitmap DitherOrGrayScaleImage(Bitmap image, bool dither, bool grayScale)
        {
            // With neither option set, the same image instance is returned rather than a copy, so
            // the caller must not dispose it as if it were new.
            if (grayScale == false && dither == false)
            {
                return (image);
            }

            // Greyscale takes priority. When both flags are set, the greyscale conversion also
            // applies the dither pattern.
            if (grayScale)
            {
                return (ImageToGrayscale(image, dither));
            }
            else
            {
                return (DitherImage(image));
            }
        }
        /// <summary>Renders a check box in three-state on a surface at a specific location.  
        /// The location is denoted by the top left corner of the check box render.</summary>
        /// <param name="dc">Graphics surface to render is to be rendered onto.</param>
        /// <param name="glyphLocation">Where on the surface to render.</param>
        /// <param name="supportType">Type of checkbox to support.</param>
        /// <param name="state">Three state checked setting.</param>
        public static void DrawCheckBox(Graphics dc, Point glyphLocation, StrataCheckBoxSupportType supportType, StrataCheckedState state)
        {
            DrawCheckBox(dc, glyphLocation, supportType, state, false);
        }
        /// <summary>Renders a check box in three-state on a surface at a specific location.  
        /// The location is denoted by the top left corner of the check box render.</summary>
        /// <param name="dc">Graphics surface to render is to be rendered onto.</param>
        /// <param name="glyphLocation">Where on the surface to render.</param>
        /// <param name="supportType">Type of checkbox to render.</param>
        /// <param name="state">Three state checked setting.</param>
        /// <param name="grayScale">Gray out the glyph.</param>
        public static void DrawCheckBox(Graphics dc, Point glyphLocation, StrataCheckBoxSupportType supportType, StrataCheckedState state, bool grayScale)
        {
            GraphicsState storedGraphics = dc.Save();
            // The glyph size comes from the shared CheckBoxSize. The inner area is inset 2 pixels
            // on each side, so a 12x12 box has an 8x8 inner area.
            Rectangle cbRect = new Rectangle(glyphLocation.X, glyphLocation.Y, _CheckBoxSize.Width, _CheckBoxSize.Height);
            Rectangle checkBoxArea = new Rectangle(cbRect.Left + 2, cbRect.Top + 2, cbRect.Width - 4, cbRect.Height - 4);
            ApplicationThemeProperties ap = ApplicationTheme.ThemeProperties;

            // If no theme is set, a default theme is used, so callers never need to configure one.
            if (ap == null)
            {
                ap = new CoolBreezeTheme();
            }

            Brush tbFill = new LinearGradientBrush(cbRect, (grayScale ? Color.FromArgb(150, Color.Gray) : Color.FromArgb(150, ap.BorderColor)),
                (grayScale ? Color.FromArgb(40, Color.Gray) : Color.FromArgb(40, ap.BorderColor)),
                LinearGradientMode.ForwardDiagonal);

            Pen tbOutline = new Pen(grayScale ? Color.Gray : Color.FromArgb(200, ap.BorderColor));
            Pen tbInnerOutline = new Pen(tbFill);
            Brush cbInnerFill = new LinearGradientBrush(checkBoxArea, (grayScale ? Color.FromArgb(120, Color.Gray) : GetColorByBrightness(false, ap.BodyGradientBegin, ap.BodyGradientEnd)),
                (grayScale ? Color.LightGray : GetColorByBrightness(true, ap.BodyGradientBegin, ap.BodyGradientEnd)),
                LinearGradientMode.ForwardDiagonal);

            // Smoothing is turned off so the box edges land on whole pixels.
            dc.SmoothingMode = SmoothingMode.None;
            dc.FillRectangle(Brushes.White, cbRect);
            dc.DrawRectangle(tbOutline, cbRect);

            // A read-only box keeps only the white background and outer frame, with no inner
            // gradient.
            if (supportType != StrataCheckBoxSupportType.ReadOnly)
            {
                dc.FillRectangle(cbInnerFill, checkBoxArea);
                dc.DrawRectangle(tbInnerOutline, checkBoxArea);
            }

            // Only one of these states matches, so at most one mark is drawn. Unchecked draws no
            // mark.
            if (state == StrataCheckedState.Checked)
            {
                DrawCheckBoxCheck(dc, checkBoxArea, grayScale);
            }

            if (state == StrataCheckedState.Partial)
            {
                DrawCheckBoxPartial(dc, checkBoxArea, ap, grayScale);
            }

            if (state == StrataCheckedState.Failed)
            {
                DrawCheckBoxFailedX(dc, checkBoxArea, grayScale);
            }

            tbOutline.Dispose();
            tbFill.Dispose();
            tbInnerOutline.Dispose();
            cbInnerFill.Dispose();
            dc.Restore(storedGraphics);
        }
        /// <summary>Draw a glyphed button to the surface.</summary>
        /// <param name="dc">Graphics surface to draw to.</param>
        /// <param name="buttonArea">Button area.</param>
        /// <param name="buttonState">Current button state.</param>
        /// <param name="buttonDirection">Button glyph to draw, either a pointer up or down.</param>
        /// <param name="buttonArrowSize">Size of the glyph.</param>
        public static void DrawCollapsableButton(Graphics dc, Rectangle buttonArea, StrataCollapsableButtonState buttonState,
                                                 StrataCollapsableButtonDirection buttonDirection, Size buttonArrowSize)
        {
            DrawCollapsableButton(dc, buttonArea, buttonState, buttonDirection, buttonArrowSize, false);
        }
        /// <summary>Draw a glyphed button to the surface.</summary>
        /// <param name="dc">Graphics surface to draw to.</param>
        /// <param name="buttonArea">Button area.</param>
        /// <param name="buttonState">Current button state.</param>
        /// <param name="buttonDirection">Button glyph to draw, either a pointer up or down.</param>
        /// <param name="buttonArrowSize">Size of the glyph.</param>
        /// <param name="hideBackOnNormalState">Hide the button back when the state is normal.</param>
        public static void DrawCollapsableButton(Graphics dc, Rectangle buttonArea, StrataCollapsableButtonState buttonState,
                                                 StrataCollapsableButtonDirection buttonDirection, Size buttonArrowSize, bool hideBackOnNormalState)
        {
            // If no theme is set, a default theme is used. The three pools are the background
            // colours, the border colours and the arrow colours.
            ApplicationThemeProperties ap = ((ApplicationTheme.ThemeProperties == null) ? new CoolBreezeTheme() : ApplicationTheme.ThemeProperties);

            DrawCollapsableButton(dc, buttonArea, buttonState, buttonDirection, buttonArrowSize, hideBackOnNormalState,
                                  new Color[] { ap.HeaderAlternateGradientBegin, ap.HeaderAlternateGradientEnd, ap.HeaderGradientBegin },
                                  new Color[] { ap.BorderColor, Color.FromArgb(128, ap.HeaderAlternateTitleColor) },
                                  new Color[] { ap.BorderColor, ap.HeaderAlternateTitleColor });
        }
        /// <summary>Draw a glyphed button to the surface.</summary>
        /// <param name="dc">Graphics surface to draw to.</param>
        /// <param name="buttonArea">Button area.</param>
        /// <param name="buttonState">Current button state.</param>
        /// <param name="buttonDirection">Button glyph to draw, either a pointer up or down.</param>
        /// <param name="buttonArrowSize">Size of the glyph.</param>
        /// <param name="hideBackOnNormalState">Hide the button back when the state is normal.</param>
        /// <param name="backgroundColorPool">Color array of colors to be used for the background.</param>
        /// <param name="borderColorPool">Color array of colors to be used for the border.</param>
        /// <param name="arrowColorPool">Color array of colors to be used for the arrow.</param>
        public static void DrawCollapsableButton(Graphics dc, Rectangle buttonArea, StrataCollapsableButtonState buttonState,
                                                 StrataCollapsableButtonDirection buttonDirection, Size buttonArrowSize, bool hideBackOnNormalState,
                                                 Color[] backgroundColorPool, Color[] borderColorPool, Color[] arrowColorPool)
        {
            GraphicsState storedGraphics = dc.Save();
            Pen borderPen = new Pen(GetColorByBrightness(false, borderColorPool));
            LinearGradientBrush backScreen = new LinearGradientBrush(buttonArea, Color.White, Color.White, LinearGradientMode.Vertical);
            ColorBlend backBlend = new ColorBlend(3);
            // The division happens in integers before Math.Ceiling, so the arrow offset rounds
            // down. A 15-pixel button with a 6-pixel arrow gives an offset of 4.
            Rectangle buttonArrow = new Rectangle(buttonArea.Left + (int)Math.Ceiling((double)((buttonArea.Width - buttonArrowSize.Width) / 2)),
                                                  buttonArea.Top + (int)Math.Ceiling((double)((buttonArea.Height - buttonArrowSize.Height) / 2)),
                                                  buttonArrowSize.Width, buttonArrowSize.Height);

            // The back gradient goes from white to the lightest pool colour to the darkest. When
            // the button is down, the top is half transparent, the light band reaches further (0.4
            // instead of 0.3), and the bottom alpha falls to 200.
            backBlend.Colors = new Color[] {(buttonState == StrataCollapsableButtonState.Down ? Color.FromArgb(128, Color.White) : Color.White),
                                            GetColorByBrightness(true, backgroundColorPool),
                                            Color.FromArgb((buttonState == StrataCollapsableButtonState.Down ? 200 : 255),
                                                GetColorByBrightness(false, backgroundColorPool))
                                           };

            backBlend.Positions = new float[] {0.0f, (buttonState == StrataCollapsableButtonState.Down ? .4f : .3f), 1.0f};
            backScreen.InterpolationColors = backBlend;

            dc.SmoothingMode = SmoothingMode.HighQuality;

            // The back is filled unless hideBackOnNormalState is set and the button is Normal. The
            // border check below uses the same condition.
            if (!hideBackOnNormalState || (hideBackOnNormalState && buttonState != StrataCollapsableButtonState.Normal))
            {
                dc.FillEllipse(backScreen, buttonArea);
            }

            // Hover and Down add a white highlight that fades from the top to fully transparent at
            // the bottom.
            if (buttonState != StrataCollapsableButtonState.Normal)
            {
                ColorBlend hoverBlend = new ColorBlend(3);
                LinearGradientBrush hoverFog = new LinearGradientBrush(buttonArea, Color.White, Color.White, LinearGradientMode.Vertical);

                hoverBlend.Colors = new Color[] {Color.FromArgb(120, Color.White),
                                                                Color.FromArgb(60, Color.White),
                                                                Color.FromArgb(0, Color.White)
                                                               };

                hoverBlend.Positions = new float[] {0.0f, .4f, 1.0f};
                hoverFog.InterpolationColors = hoverBlend;
                dc.FillEllipse(hoverFog, buttonArea);

                hoverFog.Dispose();
            }

            if (!hideBackOnNormalState || (hideBackOnNormalState && buttonState != StrataCollapsableButtonState.Normal))
            {
                dc.DrawEllipse(borderPen, buttonArea);
            }

            // The arrow is drawn last so it sits above the back, the highlight and the border.
            DrawCollapseButtonArrow(dc, buttonArrow, buttonDirection, arrowColorPool);

            dc.Restore(storedGraphics);

            borderPen.Dispose();
            backScreen.Dispose();
        }
        /// <summary>Draws a glass effect over an area of the surface.  This was written with shapes and dialogs in mind.  Only tested with rectangles and shapes.</summary>
        /// <param name="dc">Graphics context to render the glass on.</param>
        /// <param name="objectArea">RectangleF area the glass will render on.</param>
        /// <param name="roundedCorners">Whether or not to request rounded edges on the corners.</param>
        /// <param name="cornerCurve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <param name="renderStyle">How tall the glass effect should render.</param>
        /// <param name="absolutePixelValue">If Top15Percent is used, then this needs to be set too for glass cutoff.</param>
        /// <param name="applyFogToBottomArea">Whether or not to apply the normal glass effect, or the opposite color flip to the bottom effect.</param>
        /// <param name="isPressed">Whether the button is pressed or not.</param>
        public static void DrawGlassEffect(Graphics dc, RectangleF objectArea, bool roundedCorners, int cornerCurve, StrataGlassEffectRenderStyle renderStyle,
                                           float absolutePixelValue, bool applyFogToBottomArea, bool isPressed)
        {
            DrawGlassEffect(dc, objectArea, roundedCorners, cornerCurve, renderStyle, absolutePixelValue, applyFogToBottomArea, isPressed, false, Color.White, null);
        }
        /// <summary>Draws a glass effect over an area of the surface.  This was written with shapes and dialogs in mind.  Only tested with rectangles and shapes.</summary>
        /// <param name="dc">Graphics context to render the glass on.</param>
        /// <param name="objectArea">RectangleF area the glass will render on.</param>
        /// <param name="roundedCorners">Whether or not to request rounded edges on the corners.</param>
        /// <param name="cornerCurve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <param name="renderStyle">How tall the glass effect should render.</param>
        /// <param name="absolutePixelValue">If Top15Percent is used, then this needs to be set too for glass cutoff.</param>
        /// <param name="applyFogToBottomArea">Whether or not to apply the normal glass effect, or the opposite color flip to the bottom effect.</param>
        /// <param name="isPressed">Whether the button is pressed or not.</param>
        /// <param name="autoDetermineGlassColor">Whether or not the rendering needs to determine if the color needs to be inverted for the lighter glass effect.</param>
        /// <param name="baseColorToUseForAutodetermination">Color on the main surface, or what region is trying to be lit up.</param>
        /// <param name="clipPath">Optional clip path to use for the area to render in.</param>
        public static void DrawGlassEffect(Graphics dc, RectangleF objectArea, bool roundedCorners, int cornerCurve, StrataGlassEffectRenderStyle renderStyle,
                                           float absolutePixelValue, bool applyFogToBottomArea, bool isPressed, bool autoDetermineGlassColor,
                                           Color baseColorToUseForAutodetermination, GraphicsPath clipPath)
        {
            DrawGlassEffect(dc, objectArea, roundedCorners, cornerCurve, renderStyle, absolutePixelValue, applyFogToBottomArea, isPressed, autoDetermineGlassColor,
                baseColorToUseForAutodetermination, clipPath, false);
        }
        /// <summary>Draws a glass effect over an area of the surface.  This was written with shapes and dialogs in mind.  Only tested with rectangles and shapes.</summary>
        /// <param name="dc">Graphics context to render the glass on.</param>
        /// <param name="objectArea">RectangleF area the glass will render on.</param>
        /// <param name="roundedCorners">Whether or not to request rounded edges on the corners.</param>
        /// <param name="cornerCurve">Integer curve to use for the rounded corners.  Has a minimum of two.</param>
        /// <param name="renderStyle">How tall the glass effect should render.</param>
        /// <param name="absolutePixelValue">If Top15Percent is used, then this needs to be set too for glass cutoff.</param>
        /// <param name="applyFogToBottomArea">Whether or not to apply the normal glass effect, or the opposite color flip to the bottom effect.</param>
        /// <param name="isPressed">Whether the button is pressed or not.</param>
        /// <param name="autoDetermineGlassColor">Whether or not the rendering needs to determine if the color needs to be inverted for the lighter glass effect.</param>
        /// <param name="baseColorToUseForAutodetermination">Color on the main surface, or what region is trying to be lit up.</param>
        /// <param name="clipPath">Optional clip path to use for the area to render in.</param>
        /// <param name="preventAutoColorInvert">Stops the color flip when the glass gets more translucent</param>
        public static void DrawGlassEffect(Graphics dc, RectangleF objectArea, bool roundedCorners, int cornerCurve, StrataGlassEffectRenderStyle renderStyle,
                             float absolutePixelValue, bool applyFogToBottomArea, bool isPressed, bool autoDetermineGlassColor,
                             Color baseColorToUseForAutodetermination, GraphicsPath clipPath, bool preventAutoColorInvert)
        {
            // The None style returns before any state is saved or any GDI+ objects are created.
            if (renderStyle == StrataGlassEffectRenderStyle.None)
            {
                return;
            }

            GraphicsState storedGraphics = dc.Save();
            GraphicsPath fogShape;
            GraphicsPath lowerFogShape;
            LinearGradientBrush fogScreen;
            LinearGradientBrush lowerScreen;
            float cutPlaneY;
            System.Drawing.Color glassColor = System.Drawing.Color.White;
            bool invertSceenColors = false;

            if (clipPath != null)
            {
                dc.SetClip(clipPath);
            }//end if

            if (autoDetermineGlassColor)
            {
                // Auto-detection compares each channel of the colour to white, because comparing
                // Color values would also compare names. Only an exact white base switches the
                // glass colour to light grey, since white glass would not show on it.
                if (baseColorToUseForAutodetermination.A == glassColor.A && baseColorToUseForAutodetermination.R == glassColor.R &&
                    baseColorToUseForAutodetermination.G == glassColor.G && baseColorToUseForAutodetermination.B == glassColor.B)
                {
                    glassColor = System.Drawing.Color.LightGray;

                    // Inverting swaps which half carries the strong highlight.
                    if (!preventAutoColorInvert)
                    {
                        invertSceenColors = true;
                    }
                }//end if
            }//end if

            switch (renderStyle)
            {
                case StrataGlassEffectRenderStyle.Top15Percent:
                    // The cut plane is a height measured from the top of the area, not an absolute
                    // y coordinate. TopAbsoluteValue uses absolutePixelValue directly as that
                    // height.
                    cutPlaneY = objectArea.Height * 0.15F;
                    break;
                case StrataGlassEffectRenderStyle.Top25Percent:
                    cutPlaneY = objectArea.Height * 0.25F;
                    break;
                case StrataGlassEffectRenderStyle.Top35Percent:
                    cutPlaneY = objectArea.Height * 0.35F;
                    break;
                case StrataGlassEffectRenderStyle.Top45Percent:
                    cutPlaneY = objectArea.Height * 0.45F;
                    break;
                case StrataGlassEffectRenderStyle.Top50Percent:
                    cutPlaneY = objectArea.Height * 0.50F;
                    break;
                case StrataGlassEffectRenderStyle.TopAbsoluteValue:
                    cutPlaneY = absolutePixelValue;
                    break;
                default:
                    cutPlaneY = objectArea.Height * 0.50F;
                    break;
            }

            if (invertSceenColors)
            {
                // When the colours are inverted, the cut is mirrored from the bottom. A 25% cut on
                // a 40-pixel area becomes 30.
                cutPlaneY = objectArea.Height - cutPlaneY;
            }

            if (roundedCorners)
            {
                fogShape = CreateRoundedRectangle(new RectangleF(objectArea.Left, objectArea.Top, objectArea.Width, cutPlaneY), cornerCurve,
                    (StrataRoundedCornerOptions.TopLeft | StrataRoundedCornerOptions.TopRight));
            }
            else
            {
                fogShape = CreateRoundedRectangle(new RectangleF(objectArea.Left, objectArea.Top, objectArea.Width, cutPlaneY), cornerCurve,
                    StrataRoundedCornerOptions.None);
            }

            // The alpha values come from a table: a normal upper band is 175 to 80 (100 to 40 when
            // pressed). An inverted upper band is faint, 20 to 80 (0 to 20 when pressed).
            fogScreen = new LinearGradientBrush(new RectangleF(objectArea.Left, objectArea.Top, objectArea.Width, cutPlaneY),
                    Color.FromArgb((invertSceenColors ? (isPressed ? 0 : 20) : (isPressed ? 100 : 175)), glassColor),
                    Color.FromArgb((invertSceenColors ? (isPressed ? 20 : 80) : (isPressed ? 40 : 80)), glassColor),
                    LinearGradientMode.Vertical);

            // When inverted without applyFogToBottomArea, the upper band is skipped and only the
            // strong lower band is drawn.
            if (!invertSceenColors || (invertSceenColors && applyFogToBottomArea))
            {
                dc.FillPath(fogScreen, fogShape);
            }

            if (invertSceenColors || applyFogToBottomArea)
            {
                // The lower band starts one pixel below the cut so it does not overlap the upper
                // band's last row.
                cutPlaneY = cutPlaneY + 1F;

                //this is for a fog effect
                if (roundedCorners)
                {
                    lowerFogShape = CreateRoundedRectangle(new RectangleF(objectArea.Left, objectArea.Top + cutPlaneY, objectArea.Width, objectArea.Height - cutPlaneY),
                       cornerCurve, (StrataRoundedCornerOptions.BottomLeft | StrataRoundedCornerOptions.BottomRight));
                }
                else
                {
                    lowerFogShape = CreateRoundedRectangle(new RectangleF(objectArea.Left, objectArea.Top + cutPlaneY, objectArea.Width, objectArea.Height - cutPlaneY),
                       cornerCurve, StrataRoundedCornerOptions.None);
                }

                // The lower band uses the upper band's alpha values swapped: the strong pair when
                // inverted, the faint pair otherwise.
                lowerScreen = new LinearGradientBrush(new RectangleF(objectArea.Left, objectArea.Top + cutPlaneY, objectArea.Width, objectArea.Height - cutPlaneY),
                    Color.FromArgb((invertSceenColors ? (isPressed ? 100 : 175) : (isPressed ? 0 : 20)), glassColor),
                    Color.FromArgb((invertSceenColors ? (isPressed ? 40 : 80) : (isPressed ? 20 : 80)), glassColor),
                    LinearGradientMode.Vertical);

                dc.FillPath(lowerScreen, lowerFogShape);

                lowerFogShape.Dispose();
                lowerScreen.Dispose();
            }

            // Restoring the state also removes the clip set from clipPath.
            dc.Restore(storedGraphics);

            fogShape.Dispose();
            fogScreen.Dispose();
        }
        /// <summary>Draw a plus or minus sign to the surface based on the setting of buttonState.</summary>
        /// <param name="dc">Drawing surface to operate on.</param>
        /// <param name="buttonBounds">Location of the drawn button.</param>
        /// <param name="buttonState">Visually how the button should look.</param>
        /// <param name="buttonType">Whether or not to do a plus or minus.</param>
        public static void DrawPlusMinusButton(Graphics dc, Rectangle buttonBounds, StrataCollapsableButtonState buttonState, StrataCollapsableButtonPlusMinus buttonType)
        {
            ApplicationThemeProperties ap = ((ApplicationTheme.ThemeProperties == null) ? new CoolBreezeTheme() : ApplicationTheme.ThemeProperties);

            DrawPlusMinusButton(dc, buttonBounds, buttonState, buttonType,
                ap.BorderColor, ap.HeaderAlternateTitleColor, ap.BodyGradientBegin, ap.BodyGradientEnd, false);
        }
        /// <summary>Draw a plus or minus sign to the surface based on the setting of buttonState.</summary>
        /// <param name="dc">Drawing surface to operate on.</param>
        /// <param name="buttonBounds">Location of the drawn button.</param>
        /// <param name="buttonState">Visually how the button should look.</param>
        /// <param name="buttonType">Whether or not to do a plus or minus.</param>
        /// <param name="lineColor">Outer line color of the button.</param>
        /// <param name="lineColorDark">Dark automatic inner line color of the button.</param>
        /// <param name="backStartColor">Light automatic back fill color of the button.</param>
        /// <param name="backStopColor">Dark automatic end back fill color of the button.</param>
        public static void DrawPlusMinusButton(Graphics dc, Rectangle buttonBounds, StrataCollapsableButtonState buttonState,
                                         StrataCollapsableButtonPlusMinus buttonType, Color lineColor, Color lineColorDark, Color backStartColor, Color backStopColor)
        {
            DrawPlusMinusButton(dc, buttonBounds, buttonState, buttonType, lineColor, lineColorDark, backStartColor, backStopColor, false);
        }
        /// <summary>Draw a plus or minus sign to the surface based on the setting of buttonState.</summary>
        /// <param name="dc">Drawing surface to operate on.</param>
        /// <param name="buttonBounds">Location of the drawn button.</param>
        /// <param name="buttonState">Visually how the button should look.</param>
        /// <param name="buttonType">Whether or not to do a plus or minus.</param>
        /// <param name="lineColor">Outer line color of the button.</param>
        /// <param name="lineColorDark">Dark automatic inner line color of the button.</param>
        /// <param name="backStartColor">Light automatic back fill color of the button.</param>
        /// <param name="backStopColor">Dark automatic end back fill color of the button.</param>
        /// <param name="drawFlat">Draws the interior of the button flat, forgoing a gradient.</param>
        public static void DrawPlusMinusButton(Graphics dc, Rectangle buttonBounds, StrataCollapsableButtonState buttonState,
            StrataCollapsableButtonPlusMinus buttonType, Color lineColor, Color lineColorDark, Color backStartColor, Color backStopColor, bool drawFlat)
        {
            Pen borderPen = new Pen(Color.FromArgb(200, lineColor), 1);
            Brush backFill;
            GraphicsPath shape;
            // Buttons narrower than 8 pixels get a 1-pixel sign with a 2-pixel halo. Wider buttons
            // get 2 and 4 pixels.
            Pen plusMinusPen = new Pen(GetColorByBrightness(false, lineColor, lineColorDark), (buttonBounds.Width < 8 ? 1 : 2));
            Pen plusMinusFogPen = new Pen(Color.FromArgb(100, Color.White), (buttonBounds.Width < 8 ? 2 : 4));
            int cornerCurve = 5;
            // The centre rounds up, so an 11-pixel button centres at offset 6.
            int midX = buttonBounds.Left + (int)Math.Ceiling((double)buttonBounds.Width / 2);
            int midY = buttonBounds.Top + (int)Math.Ceiling((double)buttonBounds.Height / 2);
            GraphicsState storedGraphics = dc.Save();

            if (drawFlat)
            {
                shape = new GraphicsPath();
                shape.AddRectangle(buttonBounds);
            }
            else
            {
                shape = CreateRoundedRectangle(buttonBounds, cornerCurve);
            }

            //button back color
            if (buttonState == StrataCollapsableButtonState.Hover || buttonState == StrataCollapsableButtonState.Down)
            {
                if (drawFlat)
                {
                    backFill = new SolidBrush(backStartColor);
                }
                else
                {
                    backFill = new LinearGradientBrush(buttonBounds, GetColorByBrightness(false, backStartColor, backStopColor), GetColorByBrightness(true,
                        backStartColor, backStopColor), LinearGradientMode.ForwardDiagonal);
                }
            }
            else
            {
                if (drawFlat)
                {
                    backFill = new SolidBrush(backStopColor);
                }
                else
                {
                    backFill = new LinearGradientBrush(buttonBounds, GetColorByBrightness(true, backStartColor, backStopColor), GetColorByBrightness(false,
                        backStartColor, backStopColor), LinearGradientMode.ForwardDiagonal);
                }
            }

            //draw modes
            dc.FillPath(backFill, shape);

            //outter border
            dc.SmoothingMode = SmoothingMode.HighQuality;
            dc.DrawPath(borderPen, shape);

            //inner line
            dc.SmoothingMode = SmoothingMode.None;
            // The bar is inset BUFFER + 1 from the left and top, but only BUFFER from the right
            // and bottom.
            dc.DrawLine(plusMinusFogPen, buttonBounds.Left + BUFFER + 1, midY, buttonBounds.Right - BUFFER, midY);

            if (buttonType == StrataCollapsableButtonPlusMinus.Plus)
            {
                dc.DrawLine(plusMinusFogPen, midX, buttonBounds.Top + BUFFER + 1, midX, buttonBounds.Bottom - BUFFER);
            }

            dc.DrawLine(plusMinusPen, buttonBounds.Left + BUFFER + 1, midY, buttonBounds.Right - BUFFER, midY);

            if (buttonType == StrataCollapsableButtonPlusMinus.Plus)
            {
                dc.DrawLine(plusMinusPen, midX, buttonBounds.Top + BUFFER + 1, midX, buttonBounds.Bottom - BUFFER);
            }

            plusMinusPen.Dispose();
            plusMinusFogPen.Dispose();
            shape.Dispose();
            backFill.Dispose();
            borderPen.Dispose();

            dc.Restore(storedGraphics);
        }
        /// <summary>Drawing a progress bar on the surface.</summary>
        /// <param name="dc">Surface to draw on.</param>
        /// <param name="bounds">Area to draw.</param>
        /// <param name="value">Current progress.</param>
        /// <param name="maximum">Max so we can calculate how full the progress bar should be.</param>
        /// <param name="borderCurve">Corner curve setting.</param>
        /// <param name="showPercent">Whether the font percent should be shown.</param>
        /// <param name="fullThemeSupport">Whether or not to use the theme colors.</param>
        /// <param name="percentTextPrefix">Optional text to write before the the percent.  Defaults to empty.</param>
        /// <param name="progressBarMaxHeight">Specifies a maximum height to the control.  Will center the progress bar.  Defaults to 8.</param>
        public static void DrawProgressBar(Graphics dc, Rectangle bounds, int value, int maximum, int borderCurve, bool showPercent, bool fullThemeSupport,
                                           string percentTextPrefix, int progressBarMaxHeight)
        {
            DrawProgressBar(dc, bounds, value, maximum, borderCurve, showPercent, fullThemeSupport, percentTextPrefix, progressBarMaxHeight, null, null);
        }
        /// <summary>Drawing a progress bar on the surface.</summary>
        /// <param name="dc">Surface to draw on.</param>
        /// <param name="bounds">Area to draw.</param>
        /// <param name="value">Current progress.</param>
        /// <param name="maximum">Max so we can calculate how full the progress bar should be.</param>
        /// <param name="borderCurve">Corner curve setting.</param>
        /// <param name="showPercent">Whether the font percent should be shown.</param>
        /// <param name="fullThemeSupport">Whether or not to use the theme colors.</param>
        /// <param name="percentTextPrefix">Optional text to write before the the percent.  Defaults to empty.</param>
        /// <param name="progressBarMaxHeight">Specifies a maximum height to the control.  Will center the progress bar.  Defaults to 8.</param>
        /// <param name="backFillColor1">If fullThemeSupport is false, this is the top color of the back gradient.</param>
        /// <param name="backFillColor2">If fullThemeSupport is false, this is the bottom color of the back gradient.</param>
        public static void DrawProgressBar(Graphics dc, Rectangle bounds, int value, int maximum, int borderCurve, bool showPercent, bool fullThemeSupport,
                                           string percentTextPrefix, int progressBarMaxHeight, Color? backFillColor1, Color? backFillColor2)
        {
            DrawProgressBar(dc, bounds, value, maximum, borderCurve, showPercent, fullThemeSupport, percentTextPrefix, progressBarMaxHeight, backFillColor1,
                            backFillColor2, null, null);
        }
        /// <summary>Drawing a progress bar on the surface.</summary>
        /// <param name="dc">Surface to draw on.</param>
        /// <param name="bounds">Area to draw.</param>
        /// <param name="value">Current progress.</param>
        /// <param name="maximum">Max so we can calculate how full the progress bar should be.</param>
        /// <param name="borderCurve">Corner curve setting.</param>
        /// <param name="showPercent">Whether the font percent should be shown.</param>
        /// <param name="fullThemeSupport">Whether or not to use the theme colors.</param>
        /// <param name="percentTextPrefix">Optional text to write before the the percent.  Defaults to empty.</param>
        /// <param name="progressBarMaxHeight">Specifies a maximum height to the control.  Will center the progress bar.  Defaults to 8.</param>
        /// <param name="backFillColor1">If fullThemeSupport is false, this is the top color of the back gradient.</param>
        /// <param name="backFillColor2">If fullThemeSupport is false, this is the bottom color of the back gradient.</param>
        /// <param name="barFillColor1">If fullThemeSupport is false, this is the top color of the progress bar gradient.</param>
        /// <param name="barFillColor2">If fullThemeSupport is false, this is the bottom color of the progress bar gradient.</param>
        public static void DrawProgressBar(Graphics dc, Rectangle bounds, int value, int maximum, int borderCurve, bool showPercent, bool fullThemeSupport,
                                           string percentTextPrefix, int progressBarMaxHeight, Color? backFillColor1, Color? backFillColor2,
                                           Color? barFillColor1, Color? barFillColor2)
        {
            //bail out if we get bad numbers
            if (bounds.Width <= 0 || bounds.Height <= 0)
            {
                return;
            }//end if

            GraphicsState storedGraphics = dc.Save();
            ApplicationThemeProperties ap = ((ApplicationTheme.ThemeProperties == null) ? new CoolBreezeTheme() : ApplicationTheme.ThemeProperties);
            // The rectangle is one pixel narrower and shorter so the outline drawn with the pen
            // stays inside the bounds.
            Rectangle bRect = new Rectangle(bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1);
            GraphicsPath shape;
            GraphicsPath progressBar;
            SolidBrush textFill = new SolidBrush(GetColorByBrightness(false, ap.BorderColor, Color.FromArgb(128, ap.HeaderAlternateTitleColor)));
            Pen textOutline = new Pen(textFill);
            double floatPercent;
            float barWidth;

            // The bar height is never allowed below 6. The bar is centred vertically when the
            // bounds are taller than that.
            if (progressBarMaxHeight < 6)
            {
                progressBarMaxHeight = 6;
            }//end if

            if (bRect.Height > progressBarMaxHeight)
            {
                bRect = new Rectangle(bounds.Left, bounds.Top + (int)Math.Round(((double)(bounds.Height - 1 - progressBarMaxHeight) / 2)), bounds.Width - 1,
                                      progressBarMaxHeight);
            }//end if

            shape = CreateRoundedRectangle(bRect, borderCurve);

            // Values above maximum are clamped so the fill never grows past the track. Negative
            // values are not clamped.
            if (value > maximum)
            {
                value = maximum;
            }//end if

            // The fill fraction is value divided by maximum. For example, 30 of 120 on a 99-pixel
            // track gives 0.25, which is 24.75 pixels.
            floatPercent = (double)value / (double)maximum;
            barWidth = (float)(bRect.Width * floatPercent);
            RectangleF progressRect = new RectangleF(bRect.Left, bRect.Top, barWidth, bRect.Height);

            // A full bar reuses the track's shape so both ends are rounded. A partial bar rounds
            // only its left end.
            if (value == maximum)
            {
                if (borderCurve == 0)
                {
                    progressBar = new GraphicsPath();
                    progressBar.AddRectangle(bRect);
                }
                else
                {
                    progressBar = CreateRoundedRectangle(bRect, borderCurve);
                }
            }
            else
            {
                progressBar = CreateProgressPartialPath(progressRect, borderCurve);
            }//end if

            // The track is painted white first so a translucent back gradient blends over white.
            dc.FillPath(Brushes.White, shape);

            //check to see if we should draw the back color
            if (backFillColor1.HasValue && backFillColor2.HasValue)
            {
                LinearGradientBrush backFiller = new LinearGradientBrush(bRect, backFillColor1.Value, backFillColor2.Value, LinearGradientMode.Vertical);

                dc.FillPath(backFiller, shape);

                backFiller.Dispose();
            }//end if

            //draw inner fill
            if (progressRect.Width > 0)
            {
                Brush innerBar;

                if (fullThemeSupport == false)
                {
                    if (barFillColor1.HasValue && barFillColor2.HasValue)
                    {
                        innerBar = new LinearGradientBrush(progressRect, barFillColor1.Value, barFillColor2.Value, LinearGradientMode.Vertical);
                    }
                    else
                    {
                        // When no bar colours are given and the theme is not used, the bar falls
                        // back to a fixed light-to-bright green gradient.
                        innerBar = new LinearGradientBrush(progressRect, Color.FromArgb(255, 229, 245, 219), Color.FromArgb(255, 0, 255, 0), LinearGradientMode.Vertical);
                    }
                }
                else
                {
                    innerBar = new LinearGradientBrush(progressRect, GetColorByBrightness(true, ap.HeaderAlternateGradientBegin, ap.SolidBackground),
                        GetColorByBrightness(true, ap.HeaderAlternateGradientEnd, ap.HeaderAlternateGradientBegin), LinearGradientMode.Vertical);
                }//end if

                dc.FillPath(innerBar, progressBar);

                innerBar.Dispose();
            }//end if

            //show percent
            if (showPercent)
            {
                float fontSize = SystemFonts.DefaultFont.Size;
                Font percentFont = new Font(SystemFonts.DefaultFont, FontStyle.Regular);

                // The font shrinks in half-point steps until its height fits the bar's height.
                while (percentFont.Height > progressRect.Height)
                {
                    fontSize = fontSize - 0.5F;

                    percentFont = new Font(SystemFonts.DefaultFont.FontFamily, fontSize, FontStyle.Regular, SystemFonts.DefaultFont.Unit);
                }//end while

                StringFormat textAlign = new StringFormat(StringFormatFlags.NoWrap);

                textAlign.Alignment = StringAlignment.Center;
                textAlign.LineAlignment = StringAlignment.Center;
                textAlign.Trimming = StringTrimming.EllipsisCharacter;

                // The percent is rounded to a whole number, so 24.75% shows as "25%". A prefix is
                // joined with a space.
                string percentText = ((int)Math.Round(floatPercent * 100)).ToString("n0") + "%";

                if (!string.IsNullOrEmpty(percentTextPrefix))
                {
                    percentText = percentTextPrefix + " " + percentText;
                }//end if

                dc.DrawString(percentText, percentFont, textFill, bRect, textAlign);

                textAlign.Dispose();
                percentFont.Dispose();
            }//end if

            // The outline is drawn last, with smoothing on, so it covers the edges of the fills.
            dc.SmoothingMode = SmoothingMode.HighQuality;
            dc.DrawPath(textOutline, shape);

            textFill.Dispose();
            progressBar.Dispose();
            shape.Dispose();
            textOutline.Dispose();

            dc.Restore(storedGraphics);
        }
        /// <summary>Create a radio group on a surface at a location.</summary>
        /// <param name="dc">Surface to draw on.</param>
        /// <param name="glyphLocation">Location to use for drawing.</param>
        /// <param name="supportType">Enumeration type for what the radio button supports.</param>
        /// <param name="state">Whether to draw it as checked or not.</param>
        /// <param name="grayScale">Whether or not to use grayscale in rendering.</param>
        /// <param name="fullThemeSupport">Whether or not to use the theme colors.</param>
        public static void DrawRadioGroup(Graphics dc, Point glyphLocation, StrataRadioSupportType supportType, StrataRadioState state, bool grayScale,
                                          bool fullThemeSupport)
        {
            GraphicsState storedGraphics = dc.Save();
            Rectangle rgRect = new Rectangle(glyphLocation.X, glyphLocation.Y, _RadioButtonSize.Width, _RadioButtonSize.Height);
            // The dot is inset 3 pixels on each side, so a 12-pixel radio has a 6-pixel dot.
            Rectangle fillArea = new Rectangle(rgRect.Left + 3, rgRect.Top + 3, rgRect.Width - 6, rgRect.Height - 6);
            ApplicationThemeProperties ap = ApplicationTheme.ThemeProperties;

            if (ap == null)
            {
                ap = new CoolBreezeTheme();
            }

            Pen rgOutline = new Pen((grayScale ? Color.Gray : Color.FromArgb(200, ap.BorderColor)));
            Pen rgInnerOutline = new Pen((grayScale ? Color.DarkGray : ap.BorderColor));

            dc.SmoothingMode = SmoothingMode.HighQuality;
            dc.FillEllipse(Brushes.White, rgRect);
            dc.DrawEllipse(rgOutline, rgRect);

            if (state == StrataRadioState.Checked)
            {
                ColorBlend lightBlend = new ColorBlend(3);
                GraphicsPath fillShape = new GraphicsPath();

                fillShape.AddEllipse(fillArea);
                fillShape.CloseAllFigures();

                if (grayScale)
                {
                    lightBlend.Colors = new Color[] {Color.Gray, Color.LightGray, Color.White};
                    lightBlend.Positions = new float[] {0.0f, .4f, 1.0f};
                }
                else if (fullThemeSupport == false)
                {
                    lightBlend.Colors = new Color[] {Color.FromArgb(255, 0, 180, 0), Color.FromArgb(255, 0, 255, 0), Color.White};
                    lightBlend.Positions = new float[] {0.0f, .4f, 1.0f};
                }
                else
                {
                    lightBlend.Colors = new Color[] {GetColorByBrightness(true, ap.HeaderAlternateGradientEnd, ap.HeaderAlternateGradientBegin),
                                                    GetColorByBrightness(true, ap.HeaderAlternateGradientBegin, ap.SolidBackground),
                                                    Color.White
                                                   };

                    lightBlend.Positions = new float[] {0.0f, .4f, 1.0f};
                }

                PathGradientBrush fillBrush = new PathGradientBrush(fillShape);

                fillBrush.InterpolationColors = lightBlend;
                // The gradient centre is moved 15% toward the origin from its computed centre
                // point. This gives an off-centre highlight, and the size of the move depends on
                // where the glyph sits on the surface.
                fillBrush.CenterPoint = new PointF(fillBrush.CenterPoint.X - (fillBrush.CenterPoint.X * 0.15F),
                                                   fillBrush.CenterPoint.Y - (fillBrush.CenterPoint.Y * 0.15F));

                dc.FillPath(fillBrush, fillShape);
                dc.DrawPath(rgInnerOutline, fillShape);

                fillBrush.Dispose();
                fillShape.Dispose();
            }

            rgOutline.Dispose();
            rgInnerOutline.Dispose();

            dc.Restore(storedGraphics);
        }
        /// <summary>Draws a drop down button at the requested area to the context.</summary>
        /// <param name="dc">Context to draw on.</param>
        /// <param name="dropDownArea">Rectangle of area to render.</param>
        /// <param name="dropDownState">Current state.</param>
        public static void DrawVistaStyleComboDropDown(Graphics dc, Rectangle dropDownArea, ComboBoxState dropDownState)
        {
            Pen outline = new Pen(Color.FromArgb(200, SystemColors.WindowFrame), 1);
            SolidBrush backFill = null;
            Rectangle bTopRect = new Rectangle(dropDownArea.Left + 2, dropDownArea.Top + 2,
                                               dropDownArea.Width - 4,
                                               Convert.ToInt32(Math.Floor((double)(dropDownArea.Height - 4) / 2)));
            // The bottom half starts where the top half ends and has the same height. The halves
            // are inset 2 pixels, and their height is (height - 4) / 2 rounded down.
            Rectangle bBottomRect = new Rectangle(bTopRect.Left, bTopRect.Bottom, bTopRect.Width, bTopRect.Height);
            LinearGradientBrush topFill = null;
            LinearGradientBrush bottomFill = null;

            if (dropDownState == ComboBoxState.Pressed)
            {
                backFill = new SolidBrush(Color.FromArgb(170, 193, 206));
            }
            else
            {
                backFill = new SolidBrush(Color.FromArgb(252, 252, 252));
            }//end if

            //fill back
            dc.FillRectangle(backFill, new Rectangle(dropDownArea.Left + 1, dropDownArea.Top + 1, dropDownArea.Width - 2, dropDownArea.Height - 2));

            #region Fill Gradients Per State
            // Each state has a two-part fill: a lighter gradient on the top half and a darker one
            // on the bottom half. Disabled uses a flat fill.
            switch (dropDownState)
            {
                case ComboBoxState.Disabled:
                    topFill = new LinearGradientBrush(bTopRect, Color.FromArgb(244, 244, 244),
                                                      Color.FromArgb(244, 244, 244), LinearGradientMode.Vertical);
                    bottomFill = new LinearGradientBrush(bBottomRect, Color.FromArgb(244, 244, 244),
                                                         Color.FromArgb(244, 244, 244), LinearGradientMode.Vertical);
                    break;
                case ComboBoxState.Hot:
                    topFill = new LinearGradientBrush(bTopRect, Color.FromArgb(234, 246, 253),
                                                          Color.FromArgb(217, 240, 252), LinearGradientMode.Vertical);
                    bottomFill = new LinearGradientBrush(bBottomRect, Color.FromArgb(188, 229, 252),
                                                         Color.FromArgb(164, 217, 245), LinearGradientMode.Vertical);
                    break;
                case ComboBoxState.Pressed:
                    topFill = new LinearGradientBrush(bTopRect, Color.FromArgb(222, 237, 246),
                                                      Color.FromArgb(201, 231, 247), LinearGradientMode.Vertical);
                    bottomFill = new LinearGradientBrush(bBottomRect, Color.FromArgb(152, 209, 239),
                                                         Color.FromArgb(102, 175, 215), LinearGradientMode.Vertical);
                    break;
                default:
                    topFill = new LinearGradientBrush(bTopRect, Color.FromArgb(242, 242, 242),
                                                      Color.FromArgb(235, 235, 235), LinearGradientMode.Vertical);
                    bottomFill = new LinearGradientBrush(bBottomRect, Color.FromArgb(219, 219, 219),
                                                         Color.FromArgb(207, 207, 207), LinearGradientMode.Vertical);
                    break;
            }//end switch
            #endregion

            dc.FillRectangle(topFill, bTopRect);
            dc.FillRectangle(bottomFill, bBottomRect);

            // A disabled drop-down draws its arrow in grey, and every other state draws it in
            // black.
            if (dropDownState == ComboBoxState.Disabled)
            {
                RenderGlyphImage(dc, Color.FromArgb(175, 175, 175), dropDownArea);
            }
            else
            {
                RenderGlyphImage(dc, Color.Black, dropDownArea);
            }//end if

            dc.DrawRectangle(outline, dropDownArea);

            backFill.Dispose();
            outline.Dispose();
        }
        /// <summary>Find out what color is the lightest or darkest from a group of colors.</summary>
        /// <param name="getLightest">Find the color that is the lightest.</param>
        /// <param name="colors">Collection of colors to search through.</param>
        /// <returns>Resulting color found based on getLightest value.</returns>
        public static Color GetColorByBrightness(bool getLightest, params Color[] colors)
        {
            // The array is sorted in place, which reorders the caller's array as well. The result
            // is the last element (the lightest) or the first (the darkest) under
            // ColorBrightnessSorter.
            Array.Sort(colors, new ColorBrightnessSorter());

            if (getLightest)
            {
                return (colors[colors.Length - 1]);
            }
            else
            {
                return (colors[0]);
            }
        }
        /// <summary>Based on the current checkbox, determine what the next checkbox state would be.</summary>
        /// <param name="supportType">Support type for checkboxes.</param>
        /// <param name="currentState">Current state being changed.</param>
        /// <returns>Result of the changed state.</returns>
        public static StrataCheckedState GetNextCheckedState(StrataCheckBoxSupportType supportType, StrataCheckedState currentState)
        {
            StrataCheckedState result = currentState;

            // Two-state boxes toggle between Checked and Unchecked, so Partial or Failed go to
            // Checked.
            if (supportType == StrataCheckBoxSupportType.TwoState)
            {
                if (currentState == StrataCheckedState.Checked)
                {
                    result = StrataCheckedState.Unchecked;
                }
                else
                {
                    result = StrataCheckedState.Checked;
                }
            }
            else if (supportType == StrataCheckBoxSupportType.ThreeState)
            {
                // Three-state boxes cycle Checked, then Partial, then Unchecked, then back to
                // Checked. Failed also goes to Checked.
                switch (currentState)
                {
                    case StrataCheckedState.Checked:
                        result = StrataCheckedState.Partial;
                        break;
                    case StrataCheckedState.Partial:
                        result = StrataCheckedState.Unchecked;
                        break;
                    default:
                        result = StrataCheckedState.Checked;
                        break;
                }
            }

            // Any other support type, such as read-only, returns the current state unchanged.
            return (result);
        }
        /// <summary>Converts a string of Hex numbers to its array (byte) equalivant.</summary>
        /// <param name="Hex">Hex string.</param>
        /// <returns>Converted byte array result.</returns>
        public static byte[] HexStringToByteArray(string Hex)
        {
            // The output holds one byte per two hex characters, so the input is read in pairs.
            byte[] Result = new byte[Hex.Length / 2];
            // This lookup table is indexed by character minus '0'. The entries sit in order from
            // '0' upward, and the run between the digits and the letters holds zero.
            int[] HexValue = new int[] { 0x0, 0x1, 0x2, 0x3, 0x4, 0x5, 0x6, 0x7, 
                                         0x8, 0x9, 0x0, 0x0, 0x0, 0x0, 0x0, 0x0, 0x0, 
                                         0xA, 0xB, 0xC, 0xD, 0xE, 0xF };

            int x = 0, i = 0;

            // The loop steps two characters at a time, and x counts the output bytes written so
            // far.
            for (i = 0; i < Hex.Length; i += 2)
            {
                // Each character is upper-cased and offset from '0' to index the lookup table, so
                // the first character of a pair gives the high nibble and the second gives the low
                // nibble. For example, "3F" gives 3 << 4 | 15, which is 0x3F.
                Result[x] = (byte)(HexValue[Char.ToUpper(Hex[i + 0]) - '0'] << 4 |
                                      HexValue[Char.ToUpper(Hex[i + 1]) - '0']);
                x++;
            }

            return Result;
        }
        /// <summary>Replaces a color in an image based on its values and returns an image.</summary>
        /// <param name="image">Image to replace color in.</param>
        /// <param name="colorToReplace">Color to replace.</param>
        /// <param name="replacementColor">Color to place at colorToReplace's locations.</param>
        /// <returns>Resulting image.</returns>
        public static Bitmap ImageReplaceColor(Bitmap image, Color colorToReplace, Color replacementColor)
        {
            Color pixelColor;
            // The work is done on a copy, so the source bitmap is not changed.
            Bitmap imageResult = new Bitmap(image);

            for (int x = 0; x < imageResult.Width; x++)
            {
                for (int y = 0; y < imageResult.Height; y++)
                {
                    pixelColor = imageResult.GetPixel(x, y);

                    // Pixels are compared by packed ARGB value, so alpha must match as well, and
                    // named and unnamed colours are treated the same.
                    if (pixelColor.ToArgb() == colorToReplace.ToArgb())
                    {
                        imageResult.SetPixel(x, y, replacementColor);
                    }
                }
            }

            return (imageResult);
        }
        /// <summary>Creates a grayscale image.</summary>
        /// <param name="imageToConvert">Image to convert to grayscale.</param>
        /// <returns>Grayscale converted image.</returns>
        public static Bitmap ImageToGrayscale(Image imageToConvert)
        {
            return (ImageToGrayscale((Bitmap)imageToConvert, false));
        }
        /// <summary>Creates a grayscale image with dithering option.</summary>
        /// <param name="imageToConvert">Image to convert to grayscale.</param>
        /// <param name="ditherImage">Whether or not to dither the image too (degrading by half).</param>
        /// <returns>Grayscale converted image.</returns>
        public static Bitmap ImageToGrayscale(Image imageToConvert, bool ditherImage)
        {
            return (ImageToGrayscale((Bitmap)imageToConvert, ditherImage));
        }
        /// <summary>Creates a grayscale image with dithering option.</summary>
        /// <param name="imageToConvert">Image to convert to grayscale.</param>
        /// <param name="ditherImage">Whether or not to dither the image too (degrading by half).</param>
        /// <returns>Grayscale converted image.</returns>
        public static Bitmap ImageToGrayscale(Bitmap imageToConvert, bool ditherImage)
        {
            Color gsColor, orColor;
            Bitmap imageResult = new Bitmap(imageToConvert.Width, imageToConvert.Height);

            for (int x = 0; x < imageToConvert.Width; x++)
            {
                for (int y = 0; y < imageToConvert.Height; y++)
                {
                    orColor = imageToConvert.GetPixel(x, y);
                    // This uses the same 30/59/11 weighting as ColorToGrayscale.
                    int grayScale = (int)((orColor.R * 0.3) + (orColor.G * 0.59) + (orColor.B * 0.11));

                    gsColor = Color.FromArgb(orColor.A, grayScale, grayScale, grayScale);

                    // Without dithering, every pixel is greyed at full alpha. With dithering, only
                    // pixels where both x and y are even keep full alpha, and the rest are halved.
                    if (ditherImage == false || (ditherImage && (y % 2 == 0 && x % 2 == 0)))
                    {
                        imageResult.SetPixel(x, y, gsColor);
                    }
                    else
                    {
                        imageResult.SetPixel(x, y, Color.FromArgb((orColor.A == 0 ? 0 : (orColor.A / 2)), gsColor));
                    }
                }
            }

            return (imageResult);
        }
        /// <summary>Inverts an arbitrary color.</summary>
        /// <param name="colorIn">Color to invert.</param>
        /// <returns>Inverted result.</returns>
        public static Color InvertColor(Color colorIn)
        {
            // Each RGB channel is subtracted from 255, and alpha is kept. For example,
            // (200,100,50) becomes (55,155,205).
            return (Color.FromArgb(colorIn.A, (Color.White.R - colorIn.R), (Color.White.G - colorIn.G), (Color.White.B - colorIn.B)));
        }
        /// <summary>Takes a list of colors and inverts each of them.</summary>
        /// <param name="colorsIn">Colors to invert.</param>
        /// <returns>The same list of colors, but inverted from the original.</returns>
        public static Color[] InvertColors(Color[] colorsIn)
        {
            List<Color> resultSet = new List<Color>();

            foreach (Color cIn in colorsIn)
            {
                resultSet.Add(InvertColor(cIn));
            }

            return (resultSet.ToArray());
        }
        /// <summary>
        /// This calls the user32 SetFocus function for a window handle and returns whatever it
        /// returns.
        /// </summary>
        public static IntPtr SetFocusApi(IntPtr hWnd)
        {
            return (SetFocus(hWnd));
        }
        #endregion
        #region Properties
        /// <summary>Gets or sets the size of the CheckBox control.</summary>
        /// <returns>A <see cref="T:System.Drawing.Size"/> representing the dimensions of the CheckBox glyph.</returns>
        public static Size CheckBoxSize
        {
            get
            {
                return (_CheckBoxSize);
            }
            set
            {
                // Assigning the size it already has does nothing. A new size affects the next
                // check boxes drawn.
                if (_CheckBoxSize == value)
                {
                    return;
                }

                _CheckBoxSize = value;
            }
        }

        public static Size RadioButtonSize
        {
            get
            {
                return (_RadioButtonSize);
            }
            set
            {
                // This takes effect on the next radio button drawn.
                _RadioButtonSize = value;
            }
        }
        #endregion
    }
}
