/*
 * ColorSpectrum keeps colour stops in two parallel lists sorted by relative position. It turns a
 * value into a colour by normalising it against MinValue and MaxValue and blending the two
 * surrounding stops channel by channel. ColorSpectrumLegend paints such a spectrum as a bar, one
 * colour row per pixel. It adds five labelled values from MaxValue at the top to MinValue at the
 * bottom.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace BeamWare1
{
    /// <summary>
    /// Maps a value between MinValue and MaxValue to a colour, interpolating linearly between
    /// colour stops placed at relative positions 0..1.
    /// </summary>
    public class ColorSpectrum
    {
        /// <summary>
        /// positions[i] belongs to colors[i], and positions stays ascending.
        /// </summary>
        private readonly List<float> positions = new List<float>();
        private readonly List<Color> colors = new List<Color>();

        public float MinValue = 0;
        public float MaxValue = 1;

        /// <summary>Adds a stop; stops are kept sorted by position.</summary>
        public void addColor(Color color, float position)
        {
            // The new stop goes before the first position not smaller than its own, so a stop at
            // an existing position lands in front of the stops already there.
            int i = 0;
            while (i < positions.Count && positions[i] < position) i++;
            positions.Insert(i, position);
            colors.Insert(i, color);
        }

        /// <summary>Values outside MinValue..MaxValue get the colour of the nearer end.</summary>
        public Color GetColor(float value)
        {
            if (colors.Count == 0) return Color.Empty;
            // t is 0 at MinValue and 1 at MaxValue; with equal bounds every value maps to t = 0.
            // Example: Min 60, Max 100 and value 80 give t = 0.5. With red at 0 and blue at 1, w =
            // 0.5 gives RGB (127, 0, 127), always opaque, since the stops' alpha is not used.
            float t = (MaxValue == MinValue) ? 0 : (value - MinValue) / (MaxValue - MinValue);
            if (float.IsNaN(t) || t <= positions[0]) return colors[0];
            for (int i = 1; i < positions.Count; i++)
            {
                if (t <= positions[i])
                {
                    float w = (t - positions[i - 1]) / (positions[i] - positions[i - 1]);
                    Color a = colors[i - 1], b = colors[i];
                    return Color.FromArgb((int)(a.R + w * (b.R - a.R)), (int)(a.G + w * (b.G - a.G)), (int)(a.B + w * (b.B - a.B)));
                }
            }
            // A t beyond the last stop keeps the last colour.
            return colors[colors.Count - 1];
        }
    }

    /// <summary>
    /// A vertical colour bar of a spectrum with its scale in dB, drawn between LegendTop and
    /// LegendBottom (pixels; -1 uses the whole height) while DrawLegend is set.
    /// </summary>
    public class ColorSpectrumLegend : Control
    {
        private readonly ColorSpectrum spectrum;
        private bool drawLegend = true;
        public int LegendTop = -1;
        public int LegendBottom = -1;

        public ColorSpectrumLegend(ColorSpectrum aSpectrum)
        {
            spectrum = aSpectrum;
            BackColor = Color.White;
            SetStyle(ControlStyles.DoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
        }

        public bool DrawLegend
        {
            get { return drawLegend; }
            set { drawLegend = value; Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!drawLegend) return;
            // Any negative value means a 10-pixel margin at the top and bottom; a control too
            // short for a bar paints nothing.
            int top = LegendTop < 0 ? 10 : LegendTop;
            int bottom = LegendBottom < 0 ? Height - 10 : LegendBottom;
            if (bottom <= top) return;
            for (int y = top; y <= bottom; y++)
            {
                // Each row's value falls linearly from MaxValue at the top to MinValue at the
                // bottom: top 10, bottom 110, Max 100 and Min 60 give row 60 the value 80.
                float value = spectrum.MaxValue - (spectrum.MaxValue - spectrum.MinValue) * (y - top) / (bottom - top);
                using (Pen p = new Pen(spectrum.GetColor(value)))
                    e.Graphics.DrawLine(p, 2, y, 14, y);
            }
            e.Graphics.DrawRectangle(Pens.Black, 2, top, 12, bottom - top);
            // Labels sit at quarter steps, 100, 90, 80, 70 and 60 for that example range, each
            // drawn 6 pixels above its row.
            for (int i = 0; i <= 4; i++)
            {
                int y = top + (bottom - top) * i / 4;
                float value = spectrum.MaxValue - (spectrum.MaxValue - spectrum.MinValue) * i / 4;
                e.Graphics.DrawString(string.Format("{0:F0}", value), SBTools.SmallFont, Brushes.Black, 16, y - 6);
            }
            // The unit goes above the bar, kept at y 0 or lower so it stays inside the control
            // when the bar starts near the top.
            e.Graphics.DrawString("dB", SBTools.SmallFontBold, Brushes.Black, 16, Math.Max(0, top - 14));
        }
    }
}
