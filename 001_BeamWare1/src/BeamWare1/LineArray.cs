using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel;
using BwBase.BeamWare1;

namespace BeamWare1 {
    /// <summary>
    /// Holds one fixing object and one box and reports changes through two events. Events are muted
    /// while AutoUpdateDisabled is set or LineArrayApplication.SuspendEvents is nonzero.
    /// </summary>
    public class LineArray : ISideView {

        bool autoUpdateDisabled = false;

        public float RealX = 0;
        public float RealY = 0;
        public float RealZ = 0;
        public float RealH = 0;
        public float RealV = 0;
        public float RealR = 0;

        public List<int> PreEQAreas = new List<int>();

        public LobeParameter LobeParameter;

        public LineArray() {
            // set nvalid User Values
            fixingObject = Katalog.CreateFixingObject(0);
            box = Katalog.CreateBox(0);

            // Created after fixingObject and box, so both already exist when this instance is
            // passed in.
            LobeParameter = new LobeParameter(this);
        }

        /// <summary>
        /// Event is raised on any change of the line arrays configuration. 
        /// </summary>
        public event SideViewChangedDelegate SideViewChangedEvent;

        /// <summary>
        /// Event is raised on any change Line Array's audio properties.
        /// </summary>
        public event AudioPropertiesChangedEventHandler AudioPropertiesChangedEvent;


        /// <summary>
        /// The audio event always goes out before the side view event. Both are skipped while
        /// autoUpdateDisabled is true.
        /// </summary>
        public void LineArrayChanged() {
            if (!autoUpdateDisabled) {
                RaiseAudioPropertiesChangedEvent();
                RaiseSideViewChangedEvent();
            }
        }

        /// <summary>
        /// Set position to absolute coordinates (based on lift cradle's position). 
        /// </summary>
        public void SetPosition(double x, double y) {
            if (fixingObject != null) {
                // The x argument becomes Position.Y and y becomes Position.Z, and Position.X is
                // left as it is. For example SetPosition(2, 3) gives Y = 2 and Z = 3.
                fixingObject.Position.Y = x;
                fixingObject.Position.Z = y;
            }

            if (box != null) {
                box.Position.Y = x;
                box.Position.Z = y;
            }

            LineArrayChanged();
        }




        /// <param name="angle">angle in degrees</param>
        public void SetCradleAngle(double angle) {
            // Box and fixing object get the same angle so they stay aligned. No event is raised
            // when there is no fixing object.
            if (fixingObject != null) {
                fixingObject.Angle = angle;
                box.Angle = angle;

                LineArrayChanged();
            }
        }

        /// <summary>
        /// flag for activating / deactivating event handling.
        /// </summary>
        [Browsable(false)]
        public bool AutoUpdateDisabled {
            get {
                return autoUpdateDisabled;
            }
            set {
                // Events fire only on a real change. Going to true calls LineArrayChanged, but it
                // returns at once; going back to false fires both events immediately.
                if (autoUpdateDisabled != value) {
                    autoUpdateDisabled = value;
                    LineArrayChanged();
                }
            }
        }

        FixingObject fixingObject = null;
        Box box = null;

        /// <summary>
        /// fixing object used by this linear array.
        /// </summary>
        public FixingObject FixingObject {
            get {
                return fixingObject;
            }
        }


        /// <summary>
        /// absolute position of lift cradle / fixing object.
        /// </summary>
        public Point3D Position {
            get {
                return fixingObject.Position;
            }
        }
        float[] preeq;
        /// <summary>
        /// Pre-EQ gain values for line array in dB.
        /// </summary>
        public float[] PreEQ {
            get {
                return preeq;
            }
            set {
                preeq = value;
            }
        }

        /// <summary>
        /// flag indicating if PREEQ is used.
        /// </summary>
        public bool WithPreEQ {
            get {
                // Depends only on PreEQAreas, not on whether the PreEQ gains are set.
                return (PreEQAreas != null && PreEQAreas.Count > 0);
            }
        }

        /// <summary>
        /// position of center of optimization area (based on lift cradle coordinates).
        /// </summary>
        public Point3D GetArrayCenterPosition() {
            // Midpoint of the first and last source in absolute coordinates. For example, first Z
            // = 0 and last Z = 2 give Z = 1. With one source the center is that source itself.
            Point3D boxPositionFirstSource = box.GetTransformedToAbsolute(box.BoxType.getSourcePosition(0));
            Point3D boxPositionLastSource = box.GetTransformedToAbsolute(box.BoxType.getSourcePosition(box.BoxType.getSourceCount() - 1));

            return new Point3D(
                0.5f * (boxPositionFirstSource.X + boxPositionLastSource.X),
                0.5f * (boxPositionFirstSource.Y + boxPositionLastSource.Y),
                0.5f * (boxPositionFirstSource.Z + boxPositionLastSource.Z)
                );
        }



        /// <summary>
        /// calculates the absolute position of box source from sourceIndex, regarding the cradles position 
        /// and x, y (if these are set).
        /// </summary>
        public Point3D GetSourcePosition(int sourceIndex) {
            return box.GetTransformedToAbsolute(box.BoxType.getSourcePosition(sourceIndex));
        }
        /// <summary>
        /// in degrees
        /// </summary>
        public double CradleAngle {
            get {
                return (null == fixingObject) ? 0 : fixingObject.Angle;
            }
        }
        public void setFixingObject(String newFixingObjectKey, double X, double Y) {
            // X is compared with Position.Y and Y with Position.Z, the same mapping SetPosition
            // uses. An unchanged key and position means no work and no events.
            if ((newFixingObjectKey != FixingObject.Key)
            || (X != Position.Y)
            || (Y != Position.Z)) {

                // Events stay off so listeners never see the new fixing type with the old box. The
                // order matters: the box type is derived from the fixing type just set.
                AutoUpdateDisabled = true;

                // first change fixing object
                FixingObject.FixingObjectType = Katalog.GetFixingObjectType(newFixingObjectKey);

                // set corresponding box 
                box.BoxType = Katalog.GetBoxTypeForFixingObjectType(FixingObject.FixingObjectType);

                // notice LObeObjectParameter
                LobeParameter.FixingObjectType = FixingObject.FixingObjectType;

                // change Position
                SetPosition(X, Y);

                // Returning to false already fires both events through the setter. The call below
                // fires them once more.
                AutoUpdateDisabled = false;

                LineArrayChanged();
            }
        }

        public void setFixingObject(String newFixingObjectKey) {
            // Keeps the current position and changes only the type.
            setFixingObject(newFixingObjectKey, FixingObject.Position.Y, FixingObject.Position.Z);
        }

        public Box GetBox() {
            return box;
        }

        public void RaiseAudioPropertiesChangedEvent() {
            // Any nonzero SuspendEvents mutes every instance, whatever autoUpdateDisabled is.
            if (LineArrayApplication.SuspendEvents != 0)
                return;
            if (!autoUpdateDisabled) {
                if (null != AudioPropertiesChangedEvent)
                    AudioPropertiesChangedEvent(this);
            }
        }
        public void RaiseSideViewChangedEvent() {
            if (LineArrayApplication.SuspendEvents != 0)
                return;
            if (!autoUpdateDisabled) {
                if (null != SideViewChangedEvent)
                    SideViewChangedEvent(this);
            }
        }

        #region ISideView Member

        public virtual void drawOnSideView(Graphics canvas, float scale, Hashtable settings) {
            if (null != box) {
                box.drawOnSideView(canvas, scale, settings);
            }
        }

        /// <summary>
        /// bounding box for supposed Beams
        /// </summary>
        public RectangleF GetBoundingBox() {
            return box.GetBoundingBox();
        }

        #endregion

    }

}
