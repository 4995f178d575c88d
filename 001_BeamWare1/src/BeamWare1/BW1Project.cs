/*
 * Holds one line array, its audience areas and its climate values, and funnels their change
 * notifications into three outgoing events while marking changeMade. The array's side-view and
 * audio events reach the host only through private handlers. So do each added area's side-view and
 * property events. These handlers drop notifications while LineArrayApplication.SuspendEvents is
 * non-zero; the one exception is the AudienceArea.delete property notification, which always
 * passes. Update raises the side-view event and starts the ear-height calculation on
 * AreaPressureCalculator. drawOnSideView and GetBoundingBox both place beam centres and focal
 * points by adding the array's Position.Y to their X.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using BwBase;
using BwBase.BeamWare1;

namespace BeamWare1
{
    /// <summary>
    /// One steered line array with its audience areas and room climate. It passes on the changes of
    /// its parts, draws them with the beams in the side view, and owns the two SPL calculators.
    /// </summary>
    public class BW1Project : ISideView
    {
        private readonly LineArray array;
        private readonly List<AudienceArea> areas = new List<AudienceArea>();
        private string arrayLabel = "";
        private string projectComment = "";
        private bool autoUpdate = true;

        /// <summary>
        /// Climate values with defaults 20, 100000 and 50; the designer reads and writes them as
        /// Szene.Temperature, Szene.AirPressure and Szene.Humidity.
        /// </summary>
        public float Temperature = 20;
        public float AirPressure = 100000;
        public float Humidity = 50;

        /// <summary>Set by every edit of the array, its beams or its areas; the host clears it after saving.</summary>
        public bool changeMade = false;

        /// <summary>Scenes of the project's other arrays, whose audience areas are drawn in grey.</summary>
        public SBProperties[] OtherVenues = new SBProperties[0];

        /// <summary>
        /// AreaPressureCalculator runs in AllAudienceAreaPegel mode and is the one Update starts;
        /// BitmapPressureCalculator is built without a mode argument.
        /// </summary>
        public readonly PressureCalculator AreaPressureCalculator;
        public readonly PressureCalculator BitmapPressureCalculator;

        public event SBPropertyChangedEventHandler SBPropertyChangedEvent;
        public event AudioPropertiesChangedEventHandler AudioPropertiesChangedEvent;
        public event SideViewChangedDelegate SideViewChangedEvent;

        public BW1Project()
        {
            array = new LineArray();
            // The array's notifications reach the host only through these handlers, which set
            // changeMade and check SuspendEvents.
            array.SideViewChangedEvent += OnPartChanged;
            array.AudioPropertiesChangedEvent += OnAudioPropertiesChanged;
            AreaPressureCalculator = new PressureCalculator(this, PressureCalculatorMode.AllAudienceAreaPegel);
            BitmapPressureCalculator = new PressureCalculator(this);
        }

        public LineArray Array
        {
            get { return array; }
        }

        public int AudienceAreaCount
        {
            get { return areas.Count; }
        }

        public AudienceArea GetAudienceArea(int index)
        {
            return areas[index];
        }

        /// <summary>
        /// There is no duplicate check: adding an area that is already listed lists it twice and
        /// attaches its handlers twice.
        /// </summary>
        public void AddAudienceArea(AudienceArea area)
        {
            areas.Add(area);
            area.SideViewChangedEvent += OnPartChanged;
            area.SBPropertyChangedEvent += OnAudienceAreaPropertyChanged;
        }

        public void RemoveAudienceArea(AudienceArea area)
        {
            // Only a listed area has its handlers detached and empties the array's PreEQAreas; an
            // unknown area changes nothing.
            if (areas.Remove(area))
            {
                area.SideViewChangedEvent -= OnPartChanged;
                area.SBPropertyChangedEvent -= OnAudienceAreaPropertyChanged;
                array.PreEQAreas.Clear();
            }
        }

        /// <summary>The array's name (the scene's ProjectTitle).</summary>
        public string ArrayLabel
        {
            get { return arrayLabel; }
            set
            {
                // Setting the same text again neither marks a change nor raises ProjectTitle;
                // while events are suspended, changeMade is still set but
                // RaiseSBPropertyChangedEvent drops the event.
                if (arrayLabel != value)
                {
                    arrayLabel = value;
                    changeMade = true;
                    RaiseSBPropertyChangedEvent("ProjectTitle", this);
                }
            }
        }

        public string ProjectComment
        {
            get { return projectComment; }
            set
            {
                if (projectComment != value)
                {
                    projectComment = value;
                    changeMade = true;
                    RaiseSBPropertyChangedEvent("ProjectComment", this);
                }
            }
        }

        /// <summary>While false the calculators start no calculation.</summary>
        public bool AutoUpdate
        {
            get { return autoUpdate; }
            set { autoUpdate = value; }
        }

        /// <summary>
        /// Side-view changes of the array or an area do nothing while suspended, not even
        /// changeMade, so a loader that suspends events must set changeMade itself, as
        /// setLobeProperties does.
        /// </summary>
        private void OnPartChanged(ISideView sender)
        {
            if (LineArrayApplication.SuspendEvents != 0) return;
            changeMade = true;
            if (SideViewChangedEvent != null) SideViewChangedEvent(this);
        }

        /// <summary>
        /// Unlike OnPartChanged, changeMade is set before the suspension check, so audio changes
        /// during a suspended load still mark the project changed.
        /// </summary>
        private void OnAudioPropertiesChanged(object sender)
        {
            changeMade = true;
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (AudioPropertiesChangedEvent != null) AudioPropertiesChangedEvent(sender);
        }

        private void OnAudienceAreaPropertyChanged(string property, object sender)
        {
            // Selecting an area is forwarded but doesn't count as an edit.
            if (property != "AudienceArea.Selected") changeMade = true;
            RaiseSBPropertyChangedEvent(property, sender);
        }

        public void RaiseSBPropertyChangedEvent(string property, object sender)
        {
            // AudienceArea.delete is forwarded even while events are suspended, so a removal
            // request still reaches the designer during a load; every other property is dropped
            // then.
            if (property != "AudienceArea.delete" && LineArrayApplication.SuspendEvents != 0) return;
            if (SBPropertyChangedEvent != null) SBPropertyChangedEvent(property, sender);
        }

        /// <summary>Redraws the side view and recalculates the levels along the audience areas.</summary>
        public void Update()
        {
            // While suspended, neither the redraw nor the calculation runs, which is why the
            // designer's refresh is called only after the counter is lowered.
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (SideViewChangedEvent != null) SideViewChangedEvent(this);
            AreaPressureCalculator.StartEarheightCalculations();
        }

        #region ISideView

        /// <summary>
        /// Draws the other arrays' audience areas in grey, the own areas, the array, and per beam
        /// (in its colour) the steering line to the focal point, the opening angle and the focal point.
        /// </summary>
        public void drawOnSideView(Graphics canvas, float scale, Hashtable settings)
        {
            // Widths are divided by scale to keep a fixed thickness on screen: at scale 50 the
            // grey pen is 3 / 50 = 0.06 units wide.
            using (Pen grey = new Pen(Color.LightGray, 3 / scale))
            {
                foreach (SBProperties venue in OtherVenues)
                {
                    if (venue == null) continue;
                    // Other venues are read key by key from their scene properties; a missing
                    // count draws nothing and missing coordinates default to 0.
                    for (int i = 0; i < venue.getValue("Szene.AudienceAreas.Count", 0); i++)
                    {
                        string a = "Szene.AudienceArea[" + i + "].";
                        canvas.DrawLine(grey, venue.getValue(a + "P1.X", 0f), venue.getValue(a + "P1.Y", 0f), venue.getValue(a + "P2.X", 0f), venue.getValue(a + "P2.Y", 0f));
                    }
                }
            }
            foreach (AudienceArea area in areas) area.drawOnSideView(canvas, scale, settings);
            array.drawOnSideView(canvas, scale, settings);

            // Beam centres and focal points are stored relative to the array's Position.Y, so it's
            // added to their X before drawing; GetBoundingBox does the same.
            float x0 = (float)array.Position.Y;
            foreach (SingleLobeParameter lobe in array.LobeParameter.Lobes)
            {
                PointF c = lobe.CenterPosition;
                PointF f = lobe.FocalPoint;
                c.X += x0;
                f.X += x0;
                using (Pen pen = new Pen(lobe.FocalPointColor, 1.5f / scale))
                using (Brush brush = new SolidBrush(lobe.FocalPointColor))
                {
                    if (Setting(settings, "sideview.drawSteeringAngle"))
                    {
                        pen.DashStyle = DashStyle.Dash;
                        canvas.DrawLine(pen, c, f);
                        pen.DashStyle = DashStyle.Solid;
                    }
                    if (Setting(settings, "sideview.drawOpeningAngle") && lobe.LobeSize > 0)
                    {
                        // The opening-angle edges get the same length as the steering line from
                        // centre to focal point.
                        double length = Math.Sqrt((f.X - c.X) * (f.X - c.X) + (f.Y - c.Y) * (f.Y - c.Y));
                        // Elevation in radians, from the cradle angle plus the beam angle, both in
                        // degrees. Each edge lies half the lobe size to one side, since LobeSize *
                        // PI / 360 is half the size in radians. For example, cradle 0, beam 10 and
                        // size 20 give edges at 0 and 20 degrees.
                        double elevation = (array.CradleAngle + lobe.BeamAngle) * Math.PI / 180;
                        foreach (int side in new int[] { -1, 1 })
                        {
                            double e = elevation + side * lobe.LobeSize * Math.PI / 360;
                            canvas.DrawLine(pen, c.X, c.Y, (float)(c.X + length * Math.Cos(e)), (float)(c.Y + length * Math.Sin(e)));
                        }
                    }
                    if (Setting(settings, "sideview.drawFocalPoint"))
                    {
                        // A radius of 4 / scale gives a dot of constant screen size, filled in the
                        // beam colour and outlined in black.
                        float r = 4 / scale;
                        canvas.FillEllipse(brush, f.X - r, f.Y - r, 2 * r, 2 * r);
                        canvas.DrawEllipse(new Pen(Color.Black, 1 / scale), f.X - r, f.Y - r, 2 * r, 2 * r);
                    }
                }
            }
        }

        /// <summary>
        /// A flag is on only if settings isn't null and holds a bool true under the key; a missing
        /// key or a non-bool value means off.
        /// </summary>
        private static bool Setting(Hashtable settings, string key)
        {
            return settings != null && settings[key] is bool && (bool)settings[key];
        }

        /// <summary>The array, the audience areas and the focal points.</summary>
        public RectangleF GetBoundingBox()
        {
            // Starts from the array's box and unions in each area's box grown in Y by its ear
            // height, so listening positions above the area line fit. Then it unions each focal
            // point as a 0.01 square, shifted by Position.Y as in drawOnSideView.
            RectangleF r = array.GetBoundingBox();
            foreach (AudienceArea area in areas)
            {
                RectangleF b = area.GetBoundingBox();
                b.Height += area.EarHeight;
                r = RectangleF.Union(r, b);
            }
            foreach (SingleLobeParameter lobe in array.LobeParameter.Lobes)
            {
                PointF f = lobe.FocalPoint;
                r = RectangleF.Union(r, new RectangleF(f.X + (float)array.Position.Y, f.Y, 0.01f, 0.01f));
            }
            return r;
        }

        #endregion
    }
}
