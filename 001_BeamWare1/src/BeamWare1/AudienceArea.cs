/*
 * Models one audience area in the side view as a straight segment from a front point p1 to a rear
 * point p2. Both points are stored in meters, and the properties convert them to and from the
 * display length unit. Every setter sends change notices through RaiseSBPropertyChangedEvent and
 * RaiseSideViewChangedEvent, and both are muted while LineArrayApplication.SuspendEvents is
 * non-zero. drawOnSideView paints the area and its ear-height line, and also a level curve when
 * the project's area pressure calculator has a result. A lazily built group box of text boxes
 * edits the same properties; edits are committed on Enter or on leaving a box, and the box is then
 * refilled from the model.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using BwBase;
using BwBase.BeamWare1;

namespace BeamWare1 {
	/// <summary>
	/// Zusammenfassung für AudienceArea.
	/// </summary>
	public class AudienceArea : ISideView {
		/// <summary>
		/// Front point; the setters that rotate, lengthen or reshape the area hold this point fixed
		/// and move p2. setPoints, the P2 setter and Rear_X swap the points when the rear would end
		/// up left of the front, so p1.X is then the smaller X.
		/// </summary>
		private SBPointF p1;	// Y, Z
		/// <summary>
		/// Rear point; P2 returns this same object, so writing P2.X (as the Angle setter does)
		/// changes it in place without passing through the P2 setter or raising events.
		/// </summary>
		private SBPointF p2;	// Y, Z
		/// <summary>
		/// Gives drawOnSideView access to the pressure calculator and the array, and gives
		/// updateDialog the list of areas used to number this one.
		/// </summary>
		public BW1Project project;
		private String identifier;
		private bool selected;
		private AudienceAreaLevelView levelView;
		/// <summary>
		/// Thickness in meters of the filled bar drawn for the area; drawOnSideView widens it to at
		/// least one pixel.
		/// </summary>
		private float drawHeight=0.2f;
		/// <summary>
		/// Ear height in meters above the area's surface; the constructor replaces this default
		/// with the global ear height.
		/// </summary>
		private float earHeight=1.7f;

        public event SideViewChangedDelegate SideViewChangedEvent;

		public event SBPropertyChangedEventHandler SBPropertyChangedEvent;

		/**
		 * Constructor of the Audience Area.
		 * You can specify it with points or with length and degree.
		 * Y1 and Y2 should always be 0.
		 * Z1 should be the distance to the line array in the floor plan.
		 * Z2 should be the length of the audience area.
		 *
		 * Earheight will automatically be the currently set earheight.
		 */
		public AudienceArea(BW1Project theProject, String anIdentifier, double Y1, double Z1, double Y2, double Z2) {
			project = theProject;
			p1 = new SBPointF(Y1, Z1);
			p2 = new SBPointF(Y2, Z2);
			identifier = anIdentifier;
			// Takes the global ear height and marks the preset as custom (2), writing the field
			// directly so the EarHeightPreset check against the sitting and standing heights is
			// skipped.
			earHeight = LineArrayApplication.GlobalEarHeight;
			earHeightPreset=2;
			levelView = null;
		}

		/**
		 * Set new value
		 */
		public void setPoints(float x1, float y1, float x2, float y2) {
			// Orders the points by X so the first one is the front; for example
			// x1=5,y1=1,x2=2,y2=0 becomes p1=(2,0), p2=(5,1).
			if (x2 < x1) {
				float x = x1;
				x1 = x2;
				x2 = x;
				x = y1;
				y1 = y2;
				y2 = x;
			}
			// Events fire only on an actual change; when events are not suspended,
			// RaiseSBPropertyChangedEvent raises the side-view event once more.
			if (p1.X!=x1 || p1.Y!=y1 || p2.X!=x2 || p2.Y!=y2) {
				p1.X=x1;
				p1.Y=y1;
				p2.X=x2;
				p2.Y=y2;
				RaiseSideViewChangedEvent();
				RaiseSBPropertyChangedEvent("P1",null);
			}
		}

		public float EarHeight {
			get { return earHeight; }
			// Raises the change event even for an unchanged value and leaves the preset alone;
			// EarHeightPreset must be set afterwards to be checked against the new height.
			set {
				earHeight=value;
				RaiseSBPropertyChangedEvent("EarHeight", value);
			}
		}

		/**
		 * The States for the Ear Heights
		 * 0=Sitting
		 * 1=Standing
		 * 2=Custom
		 */
		public int EarHeightPreset {
			get { return earHeightPreset; }
			set {
				earHeightPreset=value;
				// A sitting (0) or standing (1) preset is kept only if the current EarHeight
				// already equals that preset's global height; otherwise it becomes custom (2).
				// Other values are stored unchecked.
				if (earHeightPreset==0&&EarHeight!=LineArrayApplication.EarHeightSitting) {
					earHeightPreset=2;
				}
				if (earHeightPreset==1&&EarHeight!=LineArrayApplication.EarHeightStanding) {
					earHeightPreset=2;
				}
			}
		}

		public bool IsSelected {
			get { return selected; }
			set {
				// Notifies only on an actual change, and passes the area itself as the value.
				if (selected!=value) {
					selected=value;
					RaiseSBPropertyChangedEvent("AudienceArea.Selected",this);
				}
			}
		}

		public double AngleRadiant {
			get {
				// Atan of dy/dx, so the result lies in -pi/2..pi/2. With equal X the float
				// division gives an infinity and the angle is +-pi/2; with coinciding points 0/0
				// gives NaN.
				return Math.Atan((double)((p2.Y - p1.Y) / (p2.X - p1.X)));
			}
		}

		public double Angle {
			get {
				return AngleRadiant * 180 / Math.PI;
			}
			set {
			    double newValue;
			    double radian;
			    // Reduces the angle to 0..360 and then into -90..90. For example, 200 becomes 20,
			    // and -100 becomes 260 and then 80. This keeps the cosine from being negative, so
			    // P2 is not placed left of P1.
			    newValue = value - (360 * Math.Floor(value / 360));
			    while (newValue > 90) {
			        newValue -= 180;
			    }
			    while (newValue < -90) {
			        newValue += 180;
			    }
			    radian = (newValue * Math.PI / 180);	// Radian
			    // Writes into the p2 object directly, so this setter raises no change events.
			    P2.X = (float)(P1.X + Math.Cos(radian) * Length);
			    P2.Y = (float)(P1.Y + Math.Sin(radian) * Length);
			}
		}

		/**
		 * defined by P1 and moving P2
		 */
		public double Length {
			get {
				return Math.Sqrt((p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.X - p1.X) * (p2.X - p1.X));			//Pythagoras
			}
			set {
				if (value!=Length) {
					// Values of 1000 or more are ignored. The angle is kept and only P2 moves:
					// with P1=(0,0), P2=(10,0) and value 20, P2 becomes (20,0). Assigning P2
					// raises that setter's events first, then the Length and side-view events
					// follow.
					if (value<1000) {
						float tempX = (float)(P1.X + Math.Cos(AngleRadiant) * value);
						float tempY = (float)(P1.Y + Math.Sin(AngleRadiant) * value);
						P2 = new SBPointF(tempX, tempY);
						RaiseSBPropertyChangedEvent("Length", (object)value);
						RaiseSideViewChangedEvent();
					}
				}
			}
		}

		public String Identifier {
			get{return identifier;}
		}

		public float Rear_X {
			get { return SBTools.ConvertLength(p2.X);}
			set {
				// Compares in display units rounded to two decimals, so an edit that rounds to the
				// same hundredth is ignored.
				if (Math.Round(Rear_X,2) != Math.Round(value,2)) {
					p2.X = SBTools.ConvertToMeter(value);
					// Moving the rear left of the front swaps the two points' coordinates, so p1
					// stays the leftmost point.
					if (p2.X<p1.X) exchangePoints(p1,p2);
                    RaiseSBPropertyChangedEvent("P2.X", value);
				}
			}
		}

		public float Rear_Y {
			get {return SBTools.ConvertLength(p2.Y);}
			set {
				if (Math.Round(Rear_Y,2) != Math.Round(value,2)) {
					double length;
					float newY;
					length = Length;
					newY = SBTools.ConvertToMeter(value);
					// Keeps the length and moves the rear horizontally to reach the new height:
					// with P1=(0,0), P2=(10,0) and a new height of 6, P2 becomes (8,6). A height
					// difference equal to or larger than the length is dropped without an event.
					if (length * length > (newY - p1.Y) * (newY - p1.Y)) {
						p2.Y = newY;
						p2.X = p1.X + (float)Math.Sqrt(length * length - (p2.Y - p1.Y) * (p2.Y - p1.Y));
                       	RaiseSBPropertyChangedEvent("P2.Y", value);
					}
				}
			}
		}
		/// <summary>
		/// Height of the ears over the rear point in the display unit; EarFront_Y is the same for
		/// the front.
		/// </summary>
		public float EarRear_Y {
			get {return SBTools.ConvertLength(p2.Y + EarHeight);}
        }
		public float Front_X {
			get {return SBTools.ConvertLength(p1.X);}
			set {
				if (Math.Round(Front_X,2) != Math.Round(value,2)) {
					// Shifts both points by the same X distance, keeping length and angle; for
					// example P1=(2,0), P2=(12,1) with a new front of 5 gives P2.X=15.
					float deltaX = SBTools.ConvertToMeter(value) - p1.X;
					p1.X = SBTools.ConvertToMeter(value);
					p2.X += deltaX;
					RaiseSBPropertyChangedEvent("P1.X",value);
				}
			}
		}
		public float Front_Y {
			get {return SBTools.ConvertLength(p1.Y);}
			set {
				if (Math.Round(Front_Y,2) != Math.Round(value,2)) {
					double length = Length;
					float newY = SBTools.ConvertToMeter(value);
					// Same length-keeping rule as Rear_Y but pinning the rear height: P1.Y changes
					// and P2.X is recomputed from P1.X. Here equality is allowed, which leaves the
					// area vertical.
					if (length * length >= (p2.Y - newY) * (p2.Y - newY)) {
						p1.Y = newY;
						p2.X = p1.X + (float)Math.Sqrt(length * length - (p2.Y - p1.Y) * (p2.Y - p1.Y));
						RaiseSBPropertyChangedEvent("P1.Y",value);
					}
				}
			}
		}
		public float EarFront_Y {
			get {return SBTools.ConvertLength(p1.Y + EarHeight);}
		}

		public SBPointF P1 {
			get {return p1;}
			// Copies the coordinates into the existing p1 object so references to it stay valid;
			// unlike P2, no reordering by X happens here.
			set {
				if (p1.X != value.X || p1.Y != value.Y) {
					p1.X=value.X;
					p1.Y=value.Y;
					RaiseSideViewChangedEvent();
					RaiseSBPropertyChangedEvent("P1",value);
				}
			}
		}
		public SBPointF P2 {
			get {return p2;}
			set {
				if (p2.X != value.X || p2.Y != value.Y) {
					p2.X=value.X;
					p2.Y=value.Y;
					// Swaps coordinates so that p1 stays the leftmost point.
					if (p1.X>p2.X) {
						exchangePoints(p1,p2);
					}
					RaiseSBPropertyChangedEvent("P2",value);
					RaiseSideViewChangedEvent();
				}
			}
		}

		/// <summary>
		/// Swaps the contents of the two point objects rather than the references, so the p1 and p2
		/// fields keep their objects and only the coordinates change places.
		/// </summary>
		private static void exchangePoints(SBPointF pkt1, SBPointF pkt2) {
			float x1=pkt1.X;
			pkt1.X=pkt2.X;
			pkt2.X=x1;
			float y=pkt1.Y;
			pkt1.Y=pkt2.Y;
			pkt2.Y=y;
		}

        private void RaiseSideViewChangedEvent() {
			// Muted while SuspendEvents is non-zero.
			if (LineArrayApplication.SuspendEvents!=0) return;
			if (SideViewChangedEvent != null) {
                SideViewChangedEvent(this);
			}
		}

		public override string ToString() {
			return "AudienceArea (" + Identifier + "): P1=(" + P1.X + "," + P1.Y + ") P2=(" + P2.X + "," + P2.Y + ")";
		}

		/// <summary>
		/// Draws in world units. After translating to p1 and rotating by Angle, the area lies on
		/// the local X axis from 0 to Length, and pixel sizes become world sizes by dividing by
		/// scale. The settings table must hold a bool under sideview.drawLevelLines, and the
		/// caller's transform is restored at the end.
		/// </summary>
		public void drawOnSideView(System.Drawing.Graphics canvas, float scale, System.Collections.Hashtable settings) {
			// initializing
			int pressureTextHeight = 20; // the height of the pressure text in pixel
			int pressureTextDist = 3; // pixel between line and text
			Matrix storedTransform = canvas.Transform;
			canvas.TranslateTransform(p1.X, p1.Y);
			canvas.RotateTransform((float)this.Angle);
			Brush backbrush = new SolidBrush(Color.Black);


			// draws level line on top of audience area
			if ((bool)settings["sideview.drawLevelLines"]) {
				// The curve needs a finished calculation and uses the project's current frequency,
				// averaging, A-weighting and pre-EQ choice.
				if (project.AreaPressureCalculator.HasResult) {
					float[] SPLdata = project.AreaPressureCalculator.getLevelForAudienceArea(this, project.Array.WithPreEQ, SBTools.SelectedFrequencyIndex, SBTools.SelectedMappingAveragingIndex, SBTools.AWeighted);
					float absMinLevel;
					float absMaxLevel;
					// Without fixed limits in settings, the curve is scaled to this area's own
					// minimum and maximum.
					if (settings["sideview.AbsMinLevel"]==null) absMinLevel = SBTools.GetMinInArray(SPLdata);
					else absMinLevel = (float)settings["sideview.AbsMinLevel"];
					if (settings["sideview.AbsMaxLevel"]==null) absMaxLevel = SBTools.GetMaxInArray(SPLdata);
					else absMaxLevel = (float)settings["sideview.AbsMaxLevel"];

					// Equal limits would divide by zero, so a flat range draws no curve.
					if (absMinLevel!=absMaxLevel) {
						float resultHeight = pressureTextHeight/scale;
						int comp;
						for (comp=1;comp<SPLdata.Length;comp++) {
							// Sample pairs become segments spread evenly over the length and
							// scaled into a band pressureTextHeight pixels high, starting
							// pressureTextDist pixels off the line. For example, 5 samples on 20 m
							// sit at 0, 5, 10, 15 and 20; with scale 10 the minimum lands at 0.3
							// and the maximum at 2.3. Fewer than two samples draw nothing.
							float x1=(float)(Length*(comp-1)/(SPLdata.Length-1));
							float x2=(float)(Length*(comp)/(SPLdata.Length-1));
							float y1=(SPLdata[comp-1]-absMinLevel)/(absMaxLevel-absMinLevel)*resultHeight+pressureTextDist/scale;
							float y2=(SPLdata[comp]-absMinLevel)/(absMaxLevel-absMinLevel)*resultHeight+pressureTextDist/scale;
							// A segment with a NaN or infinite end is skipped, leaving a gap in
							// the curve.
							if (float.IsNaN(y1) || float.IsNegativeInfinity(y1) || float.IsPositiveInfinity(y1) ||
								float.IsNaN(y2) || float.IsNegativeInfinity(y2) || float.IsPositiveInfinity(y2)) {
								// ignore these values
							} else {
								canvas.DrawLine(new Pen(Color.Black, 1/scale),x1,y1,x2,y2);
							}
						}
					}
				}
			}

			// The bar is drawHeight meters thick, but never thinner than one pixel at this scale.
			float drawHeightInPixels = Math.Max(drawHeight, 1/scale);

			// Hintergrund
			canvas.FillRectangle(backbrush, 0, -drawHeightInPixels, (float)Length, drawHeightInPixels);
			// White outline one pixel outside the filled bar.
			canvas.DrawRectangle(new Pen(Brushes.White, 1/scale), -1 / scale, -drawHeightInPixels-1/scale, (float)Length+2 / scale, drawHeightInPixels+2 / scale);
			// ear height

			using (Pen line = new Pen(Color.Black, 0.5f / scale)) {
				line.DashStyle = DashStyle.Dot;
				// Offsets the dotted ear-height line by EarHeight, using the sine and cosine of
				// the slope in the rotated frame.
				float earOffsetX = (float)(Math.Sin(AngleRadiant) * EarHeight);
				float earOffsetY = (float)(Math.Cos(AngleRadiant) * EarHeight);
				canvas.DrawLine(line, 0 + earOffsetX, earOffsetY, (float)Length + earOffsetX, earOffsetY);
			}

			// highlight
			int highlightborder=3;
			// With level lines on, the highlight frame is taller so that it also encloses the
			// curve band.
			if (IsSelected) {
				if ((bool)settings["sideview.drawLevelLines"]) {
					canvas.DrawRectangle(new Pen(Brushes.Black, 0.5f / scale), -highlightborder / scale, -drawHeight - highlightborder / scale, (float)(Length + 2 * highlightborder / scale), drawHeight + (pressureTextHeight + pressureTextDist + 2 * highlightborder) / scale);
				} else {
					canvas.DrawRectangle(new Pen(Brushes.Black, 0.5f / scale), -highlightborder / scale, -drawHeight - highlightborder / scale, (float)(Length + 2 * highlightborder / scale), drawHeight + 2 * highlightborder / scale);
				}
			}

			// touching up
			canvas.Transform = storedTransform;
		}

        public RectangleF GetBoundingBox() {
            // Width and height are at least 0.01, so a level or zero-length area still yields a
            // non-empty box.
            return new RectangleF(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Max(0.01f, Math.Abs(p2.X-p1.X)), Math.Max(0.01f, Math.Abs(p2.Y-p1.Y)));
        }

		public void RaiseSBPropertyChangedEvent(String property, Object newvalue) {
			// A delete notice is delivered even while events are suspended; when they are not
			// suspended it takes the normal path below, so either way it arrives once.
			if (property!=null&&property.Equals("AudienceArea.delete")&&LineArrayApplication.SuspendEvents!=0) {
				if (SBPropertyChangedEvent!=null) {
					SBPropertyChangedEvent(property, newvalue);
				}
			}
			
			// Order: refresh the dialog text, notify the side view, then notify the property
			// listeners.
			if (LineArrayApplication.SuspendEvents!=0) return;
			updateDialog();
			RaiseSideViewChangedEvent();
			
			if (SBPropertyChangedEvent!=null) {
				SBPropertyChangedEvent(property, newvalue);
			}
		}

		/**
		 * display this shit
		 */

		public AudienceAreaLevelView LevelView {
			get {
				// Created on first access and reused afterwards.
				if (levelView==null) {
					levelView = new AudienceAreaLevelView(this);
				}
				return levelView;
			}
		}

		// ------------------ Properties-View

		private GroupBox myPropertiesGroupBox;
		public GroupBox MyPropertiesGroupBox {
			get {
				// The dialog is built lazily; until then updateDialog does nothing.
				if (myPropertiesGroupBox == null) {
					createPropertiesGroupBox();
				}
				return myPropertiesGroupBox;
			}
		}
		private TextBox textBox_X1;
  		private Label label_x1_unit;
		private TextBox textBox_X2;
  		private Label label_x2_unit;
		private Label label_y2_unit;
		private	TextBox textBox_Y2;
		private	Label label_y1_unit;
		private	TextBox textBox_Y1;
		private Label labelY2;
		private Label labelY1;
		private Label labelX2;
		private Label labelX1;
		private Label labelEarHeight;
		private Label labelEarHeightUnit;
		private ComboBox comboBoxEarHeight;
		private	TextBox textBox_EarHeight;
		private int earHeightPreset;

		/// <summary>
		/// Builds four rows (start, height 1, length, height 2), then the ear-height preset list
		/// and a custom height box; every text box commits through textBox_KeyPress and
		/// textBox_Leave.
		/// </summary>
		private void createPropertiesGroupBox() {
			myPropertiesGroupBox = new GroupBox();
			// Components:
			label_y2_unit=new Label();
			textBox_Y2=new TextBox();
			labelY2=new Label();
			label_y1_unit=new Label();
			labelY1=new Label();
			textBox_Y1=new TextBox();
			label_x2_unit=new Label();
			textBox_X2=new TextBox();
			labelX2=new Label();
			label_x1_unit=new Label();
			labelX1=new Label();
			textBox_X1=new TextBox();
			labelEarHeight=new Label();
			textBox_EarHeight=new TextBox();
			labelEarHeightUnit=new Label();
			comboBoxEarHeight=new ComboBox();

			//
			// myPropertiesGroupBox
			//
			myPropertiesGroupBox.SuspendLayout();
			myPropertiesGroupBox.Controls.AddRange(new System.Windows.Forms.Control[] {
				labelEarHeightUnit,
				textBox_EarHeight,
				comboBoxEarHeight,
				labelEarHeight,
				label_y2_unit,
				textBox_Y2,
				labelY2,
				label_y1_unit,
				labelY1,
				textBox_Y1,
				label_x2_unit,
				textBox_X2,
				labelX2,
				label_x1_unit,
				labelX1,
				textBox_X1
															   });
			myPropertiesGroupBox.Location = new System.Drawing.Point(0, 23);
			myPropertiesGroupBox.Name = "myPropertiesGroupBox";
			myPropertiesGroupBox.Size = new System.Drawing.Size(130, 162);
			myPropertiesGroupBox.TabIndex = 1;
			myPropertiesGroupBox.TabStop = false;
			myPropertiesGroupBox.Text = "Ein eindeutiger Name dafür";

			// Pushes every row down by 8 pixels, so the rows sit at 21, 43, 67, 89, 111 and 134.
			int offsetY = 2*4;
			//
			// label_y2_unit
			//
			label_y2_unit.Location = new System.Drawing.Point(108, 81+offsetY);
			label_y2_unit.Name = "label_y2_unit";
			label_y2_unit.Size = new System.Drawing.Size(20, 20);
			label_y2_unit.TabIndex = 11;
			label_y2_unit.Text = "m";
			label_y2_unit.TextAlign = ContentAlignment.MiddleLeft;
			label_y2_unit.Anchor = AnchorStyles.Top;
			//
			// textBox_Y2
			//
			textBox_Y2.Location = new System.Drawing.Point(60, 81+offsetY);
			textBox_Y2.Name = "textBox_Y2";
			textBox_Y2.Size = new System.Drawing.Size(48, 20);
			textBox_Y2.TabIndex = 4;
			textBox_Y2.Text = "textBox3";
			textBox_Y2.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			textBox_Y2.Leave += new System.EventHandler(this.textBox_Leave);
			textBox_Y2.Anchor = AnchorStyles.Top;
			//
			// labelY2
			//
			labelY2.Location = new System.Drawing.Point(0, 81+offsetY);
			labelY2.Name = "labelY2";
			labelY2.Size = new System.Drawing.Size(60, 20);
			labelY2.TabIndex = 9;
			labelY2.Text = "Height 2:";
			labelY2.TextAlign = ContentAlignment.MiddleLeft;
			labelY2.Anchor = AnchorStyles.Top;
			//
			// label_y1_unit
			//
			label_y1_unit.Location = new System.Drawing.Point(108, 35+offsetY);
			label_y1_unit.Name = "label_y1_unit";
			label_y1_unit.Size = new System.Drawing.Size(20, 20);
			label_y1_unit.TabIndex = 8;
			label_y1_unit.Text = "m";
			label_y1_unit.TextAlign = ContentAlignment.MiddleLeft;
			label_y1_unit.Anchor = AnchorStyles.Top;
			//
			// labelY1
			//
			labelY1.Location = new System.Drawing.Point(0, 35+offsetY);
			labelY1.Name = "labelY1";
			labelY1.Size = new System.Drawing.Size(60, 20);
			labelY1.TabIndex = 7;
			labelY1.Text = "Height 1:";
			labelY1.TextAlign = ContentAlignment.MiddleLeft;
			labelY1.Anchor = AnchorStyles.Top;
			//
			// textBox_Y1
			//
			textBox_Y1.Location = new System.Drawing.Point(60, 35+offsetY);
			textBox_Y1.Name = "textBox_Y1";
			textBox_Y1.Size = new System.Drawing.Size(48, 20);
			textBox_Y1.TabIndex = 2;
			textBox_Y1.Text = "textBox4";
			textBox_Y1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			textBox_Y1.Leave += new System.EventHandler(this.textBox_Leave);
			textBox_Y1.Anchor = AnchorStyles.Top;
			//
			// label_x2_unit
			//
			label_x2_unit.Location = new System.Drawing.Point(108, 59+offsetY);
			label_x2_unit.Name = "label_x2_unit";
			label_x2_unit.Size = new System.Drawing.Size(20, 20);
			label_x2_unit.TabIndex = 5;
			label_x2_unit.Text = "m";
			label_x2_unit.TextAlign = ContentAlignment.MiddleLeft;
			label_x2_unit.Anchor = AnchorStyles.Top;
			//
			// textBox_X2
			//
			textBox_X2.Location = new System.Drawing.Point(60, 59+offsetY);
			textBox_X2.Name = "textBox_X2";
			textBox_X2.Size = new System.Drawing.Size(48, 20);
			textBox_X2.TabIndex = 3;
			textBox_X2.Text = "textBox2";
			textBox_X2.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			textBox_X2.Leave += new System.EventHandler(this.textBox_Leave);
			textBox_X2.Anchor = AnchorStyles.Top;
			//
			// labelX2
			//
			labelX2.Location = new System.Drawing.Point(0, 59+offsetY);
			labelX2.Name = "labelX2";
			labelX2.Size = new System.Drawing.Size(60, 20);
			labelX2.TabIndex = 3;
			// The second row is the length, not a coordinate: textBox_X2 shows Length, and
			// updateData sends its value to the Length setter.
			labelX2.Text = "Length:";
			labelX2.TextAlign = ContentAlignment.MiddleLeft;
			labelX2.Anchor = AnchorStyles.Top;
			//
			// label_x1_unit
			//
			label_x1_unit.Location = new System.Drawing.Point(108, 13+offsetY);
			label_x1_unit.Name = "label_x1_unit";
			label_x1_unit.Size = new System.Drawing.Size(20, 20);
			label_x1_unit.TabIndex = 2;
			label_x1_unit.Text = "m";
			label_x1_unit.TextAlign = ContentAlignment.MiddleLeft;
			label_x1_unit.Anchor = AnchorStyles.Top;
			//
			// labelX1
			//
			labelX1.Location = new System.Drawing.Point(0, 13+offsetY);
			labelX1.Name = "labelX1";
			labelX1.Size = new System.Drawing.Size(60, 16);
			labelX1.TabIndex = 1;
			labelX1.Text = "Start:";
			labelX1.TextAlign = ContentAlignment.MiddleLeft;
			labelX1.Anchor = AnchorStyles.Top;
			//
			// textBox_X1
			//
			textBox_X1.Location = new System.Drawing.Point(60, 13+offsetY);
			textBox_X1.Name = "textBox_X1";
			textBox_X1.Size = new System.Drawing.Size(48, 20);
			textBox_X1.TabIndex = 1;
			textBox_X1.Text = "textBox1";
			textBox_X1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			textBox_X1.Leave += new System.EventHandler(this.textBox_Leave);
			textBox_X1.Anchor = AnchorStyles.Top;
			//
			// labelEarHeight
			//
			labelEarHeight.Location = new System.Drawing.Point(0, 103+offsetY);
			labelEarHeight.Name = "labelEarHeight";
			labelEarHeight.Size = new System.Drawing.Size(60, 20);
			labelEarHeight.TabIndex = 9;
			labelEarHeight.Text = "Ear Height:";
			labelEarHeight.TextAlign = ContentAlignment.MiddleLeft;
			labelEarHeight.Anchor = AnchorStyles.Top;
			//
			// comboBoxEarHeight
			//
			comboBoxEarHeight.BeginUpdate();
			comboBoxEarHeight.Items.Clear();
			// The item order must match the preset codes 0 sitting, 1 standing and 2 custom,
			// because the selected index is used as the preset.
			comboBoxEarHeight.Items.AddRange(new object[]{
															 "Sitting",
															 "Standing",
															 "Custom..."
														 });
			comboBoxEarHeight.Location = new System.Drawing.Point(60, 103+offsetY);
			comboBoxEarHeight.Size = new System.Drawing.Size(68, 20);
			comboBoxEarHeight.Anchor = AnchorStyles.Top;
			comboBoxEarHeight.DropDownStyle = ComboBoxStyle.DropDownList;
			// Attached before updateDialog runs, so the first SelectedIndex assignment there
			// already calls the handler.
			comboBoxEarHeight.SelectedIndexChanged +=new EventHandler(comboBoxEarHeight_SelectedIndexChanged);
			comboBoxEarHeight.EndUpdate();
			//
			// textBox_EarHeight
			//
			textBox_EarHeight.Location = new System.Drawing.Point(60, 126+offsetY);
			textBox_EarHeight.Name = "textBox_EarHeight";
			textBox_EarHeight.Size = new System.Drawing.Size(48, 20);
			textBox_EarHeight.TabIndex = 1;
			textBox_EarHeight.Text = "";
			textBox_EarHeight.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			textBox_EarHeight.Leave += new System.EventHandler(this.textBox_Leave);
			textBox_EarHeight.Anchor = AnchorStyles.Top;
			// Editable only while the custom preset is chosen.
			textBox_EarHeight.Enabled = false;
			//
			// labelEarHeightUnit
			//
			labelEarHeightUnit.Location = new System.Drawing.Point(108, 126+offsetY);
			labelEarHeightUnit.Name = "labelEarHeightUnit";
			labelEarHeightUnit.Size = new System.Drawing.Size(20, 20);
			labelEarHeightUnit.TabIndex = 2;
			labelEarHeightUnit.Text = "m";
			labelEarHeightUnit.TextAlign = ContentAlignment.MiddleLeft;
			labelEarHeightUnit.Anchor = AnchorStyles.Top;
			myPropertiesGroupBox.ResumeLayout();
			myPropertiesGroupBox.Dock=System.Windows.Forms.DockStyle.Top;

			updateDialog();

			// Refreshes the values and unit labels whenever the length unit changes.
			SBTools.UnitChangedEvent +=new UnitChangedEventHandler(updateDialog);
		}

		private void comboBoxEarHeight_SelectedIndexChanged(object sender, EventArgs e) {
			// 0=Sitting, 1=Standing,	2=Custom
			earHeightPreset=comboBoxEarHeight.SelectedIndex;
			if (comboBoxEarHeight.SelectedIndex == 2) {
				textBox_EarHeight.Enabled = true;
			} else {
				textBox_EarHeight.Enabled = false;
				if (comboBoxEarHeight.SelectedIndex == 0)
					EarHeight = LineArrayApplication.EarHeightSitting;
				else if (comboBoxEarHeight.SelectedIndex == 1)
					EarHeight = LineArrayApplication.EarHeightStanding;
			}
			textBox_EarHeight.Text = String.Format("{0:F2}", SBTools.ConvertLength(EarHeight));
		}

		public void updateDialog() {
			if (myPropertiesGroupBox!=null) {
				textBox_X1.Text = String.Format("{0:F2}", SBTools.ConvertLength(P1.X));
				textBox_Y1.Text = String.Format("{0:F2}", SBTools.ConvertLength(P1.Y));
				textBox_X2.Text = String.Format("{0:F2}", SBTools.ConvertLength((float)Length));
				textBox_Y2.Text = String.Format("{0:F2}", SBTools.ConvertLength(P2.Y));
				textBox_EarHeight.Text = String.Format("{0:F2}", SBTools.ConvertLength(EarHeight));
				label_x1_unit.Text = SBTools.GetUnitOfLength();
				label_x2_unit.Text = SBTools.GetUnitOfLength();
				label_y1_unit.Text = SBTools.GetUnitOfLength();
				label_y2_unit.Text = SBTools.GetUnitOfLength();
				labelEarHeightUnit.Text = SBTools.GetUnitOfLength();
				// Assigning the index runs comboBoxEarHeight_SelectedIndexChanged when the index
				// actually changes.
				comboBoxEarHeight.SelectedIndex = EarHeightPreset;

				// try to make groupbox name fit for easier recognition
				for (int i=0;i<project.AudienceAreaCount;i++) {
					if (project.GetAudienceArea(i).Equals(this)) {
						myPropertiesGroupBox.Text="Audience Area "+(i+1);
					}
				}
			}
		}

		/// <summary>
		/// Has the EventHandler signature so a control can call it; listeners of the delete notice
		/// receive the area itself.
		/// </summary>
		public void Remove(Object sender, EventArgs e) {
			RaiseSBPropertyChangedEvent("AudienceArea.delete", this);
		}

		private void updateData(Object sender) {
			// The cast happens outside the try, so the sender must be a TextBox.
			TextBox refTextBox = (TextBox)sender;
			try {
				if (sender.Equals(textBox_X1)) {
					// The text is normalized with correctDecimalSeparator and written back to the
					// box before parsing.
					refTextBox.Text = SBTools.correctDecimalSeparator(refTextBox.Text);
					float f = float.Parse(refTextBox.Text);
					Front_X=f;
				} else if (sender.Equals(textBox_Y1)) {
					refTextBox.Text = SBTools.correctDecimalSeparator(refTextBox.Text);
					Front_Y = float.Parse(refTextBox.Text);
				} else if (sender.Equals(textBox_X2)) {
					refTextBox.Text = SBTools.correctDecimalSeparator(refTextBox.Text);
					// Length takes meters, so the value is converted here, while Front_X, Front_Y
					// and Rear_Y convert for themselves. The sign is dropped, and 0.1 or less in
					// display units is ignored.
					float f = Math.Abs(float.Parse(refTextBox.Text));
					if (f > 0.1f) {
						Length = SBTools.ConvertToMeter(f);
					}
				} else if (sender.Equals(textBox_Y2)) {
					refTextBox.Text = SBTools.correctDecimalSeparator(refTextBox.Text);
					Rear_Y=float.Parse(refTextBox.Text);
				} else if (sender.Equals(textBox_EarHeight)) {
					refTextBox.Text = SBTools.correctDecimalSeparator(refTextBox.Text);
					EarHeight=SBTools.ConvertToMeter(float.Parse(refTextBox.Text));
				}
			} catch (Exception excep) {
				// A failed parse only shows a message; the finally block refills every box from
				// the model, so rejected or ignored input is replaced by the current values.
				MessageBox.Show("User-Error in Audience Area Definition!\n" + excep.Message, LineArrayApplication.MESSAGEBOXTITLE);
			} finally {
				updateDialog();
			}
		}

		private void textBox_Leave(object sender, EventArgs e) {
			updateData(sender);
		}

		private void textBox_KeyPress(object sender, KeyPressEventArgs e) {
			// Enter (character 13) commits the edit; marking the key handled stops its further
			// default processing.
			if (e.KeyChar==(char)13) {
				updateData(sender);
				e.Handled = true;
			}
		}
	}
}
