/*
 * Draws a side view of a project and its registered drawable objects into a bitmap in a world
 * coordinate system whose y axis points up, with an optional grid, axis labels and title, and lets
 * the user drag lobe focal points with the mouse. updateAreas computes the shared layout fields
 * (realArea2, drawArea, drawAreaReal, drawAreaAll, scale) that getTransform and the mouse hit
 * tests read. drawSideviewOnGraphics repeats the same layout in locals for a given surface size
 * and does the drawing; UpdateSideview calls it on every paint. A drag runs from OnMouseDown
 * through OnMouseMove to OnMouseUp, and the array's auto-update stays disabled in between. Project
 * and object events lead to updateAreas or DoRefresh.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using BwBase.BeamWare1;

namespace BeamWare1
{
	public class SideView : Panel
	{
		#region events

		/// <summary>
		/// Raised by updateAreas after the layout is recomputed, with a null sender, unless
		/// LineArrayApplication.SuspendEvents is nonzero.
		/// </summary>
		public event SideViewChangedDelegate SideViewChangedEvent;

		#endregion

		#region instance variables

		/// <summary>
		/// Pixel inset on every side of the scrollable area, applied before title and axis margins.
		/// </summary>
		private int margin = 10;

		private bool drawGrid = false;
		private bool drawProjectTitle = false;

		/// <summary>
		/// World rectangle actually shown and the origin of the transform; with useFullCanvas,
		/// updateAreas widens it so its aspect matches drawAreaReal.
		/// </summary>
		private RectangleF realArea2 = new RectangleF(0, 0, 10, 10);
		// The area as set or fitted, before updateAreas widens realArea2 to the draw area's aspect.
		private RectangleF realArea = new RectangleF(0, 0, 10, 10);

		/// <summary>
		/// Scrollable area inset by margin, less a 15-pixel title band when a title is shown.
		/// </summary>
		private Rectangle drawArea;
		/// <summary>
		/// The plot rectangle in pixels: drawArea less the axis label margins. Its Y is measured up
		/// from the bottom of drawAreaAll, because the transform flips y.
		/// </summary>
		private Rectangle drawAreaReal;
		/// <summary>
		/// Full scrollable area; its Height is the reference for flipping y.
		/// </summary>
		private Rectangle drawAreaAll;

		/// <summary>
		/// Grid for realArea2; its largest label sizes set the axis margins in updateAreas.
		/// </summary>
		private Grid myGrid;

		private bool drawOpeningAngle = true;
		private bool drawSteeringAngle = true;
		private bool drawFocalPoint = true;
		private bool drawLevelLines = true;
		private bool drawAxis = true;

		private bool autofit = false;
		/// <summary>
		/// Fraction of the larger bounding-box side added as padding on each side when
		/// auto-fitting.
		/// </summary>
		private float autofitmargin = 0.05f;

		private bool showOrigin = false;

		/// <summary>
		/// True widens the world area to fill the plot; false shrinks the pixel rectangles to the
		/// world area's aspect instead.
		/// </summary>
		private bool useFullCanvas = true;

		/// <summary>
		/// Drawn in list order, so later entries paint over earlier ones; registerObjectToDraw adds
		/// no duplicates.
		/// </summary>
		private List<ISideView> objectsToDraw;

		private bool autoupdate = true;

		/// <summary>
		/// Bitmap built by UpdateSideview and drawn by OnPaint; a replaced bitmap is disposed.
		/// </summary>
		private Bitmap displayImage = null;

		private BW1Project myProject = null;

		/// <summary>
		/// Overwritten by both getTransform and drawSideviewOnGraphics.
		/// </summary>
		private Matrix myTransform = null;

		/// <summary>
		/// World offset from the grabbed mouse point to the focal point, so a drag keeps the grab
		/// offset instead of snapping the point onto the cursor.
		/// </summary>
		PointF movePointDelta;
		bool movedFocalPoint = false;
		/// <summary>
		/// The lobe's IsAngleControlled value before the drag; OnMouseMove clears it and OnMouseUp
		/// restores it.
		/// </summary>
		bool degreesBeforeMoving = false;

		/// <summary>
		/// Pixels per world unit, set by updateAreas and used by getTransform.
		/// </summary>
		private float scale = 1f;

		/// <summary>
		/// Index of the lobe being dragged, or -1 when no drag is in progress.
		/// </summary>
		int moveFocalPoint = -1;

		/// <summary>
		/// Last position at which a drag move was processed, so repeated events at the same pixel
		/// are skipped.
		/// </summary>
		Point lastMousePosition;

		#endregion

		#region constructors

		/// <summary>
		/// The Standard Constructor. The SideView is a transparent Panel, that draws its contents
		/// in OnPaint. Several Drawing-Options are available.
		/// </summary>
		public SideView()
		{
			this.Name = "SideView";

			// Transparent backgrounds need SupportsTransparentBackColor; double buffering with all
			// painting in WM_PAINT avoids flicker while OnPaint draws the bitmap.
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.UserPaint, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			BackColor = Color.Transparent;

			objectsToDraw = new List<ISideView>();

			realArea2 = new RectangleF(0, 0, 10, 10);

			// Placeholder area; updateAreas resets the grid to the real one.
			myGrid = new Grid(realArea2);
		}

		#endregion


		#region properties

		public Size DrawArea { get { return this.drawArea.Size; }
		}

		public Bitmap SideViewImage
		{
			get
			{
				return displayImage;
			}
		}

		/// <summary>
		/// The getter returns the fitted and widened area; the setter stores the new area in both
		/// fields, and the layout uses it at the next updateAreas.
		/// </summary>
		public RectangleF RealArea
		{
			get { return realArea2; }
			set { realArea2 = value; realArea = value; }
		}
		public Rectangle DrawAreaReal { get { return this.drawAreaReal; } }

		/// <summary>
		/// A change in either direction rebuilds the bitmap at once through UpdateSideview.
		/// </summary>
		public bool AutoUpdate
		{
			get { return autoupdate; }
			set
			{
				if (autoupdate != value)
				{
					autoupdate = value;
					UpdateSideview();
				}
			}
		}

		/// <summary>
		/// Options that only change what is drawn just invalidate; options that change margins or
		/// the world area (DrawAxis, AutoFit, ShowOrigin) call updateAreas.
		/// </summary>
		public bool DrawOpeningAngle
		{
			get { return drawOpeningAngle; }
			set
			{
				if (drawOpeningAngle != value)
				{
					drawOpeningAngle = value;
					Invalidate();
				}
			}
		}

		public bool DrawSteeringAngle
		{
			get { return drawSteeringAngle; }
			set
			{
				if (drawSteeringAngle != value)
				{
					drawSteeringAngle = value;
					Invalidate();
				}
			}
		}

		public bool DrawFocalPoint
		{
			get { return drawFocalPoint; }
			set
			{
				if (drawFocalPoint != value)
				{
					drawFocalPoint = value;
					Invalidate();
				}
			}
		}

		public bool DrawLevelLines
		{
			get { return drawLevelLines; }
			set
			{
				if (drawLevelLines != value)
				{
					drawLevelLines = value;
					Invalidate();
				}
			}
		}

		public bool DrawAxis
		{
			get { return drawAxis; }
			set
			{
				if (drawAxis != value)
				{
					drawAxis = value;
					updateAreas();
				}
			}
		}

		public bool AutoFit
		{
			get { return autofit; }
			set
			{
				if (autofit != value)
				{
					autofit = value;
					updateAreas();
				}
			}
		}

		/// <summary>
		/// Only invalidates: painting recomputes the auto-fit area with the new margin, while
		/// realArea2, used by getTransform, keeps the old one until the next updateAreas.
		/// </summary>
		public float AutoFitMargin
		{
			get { return autofitmargin; }
			set
			{
				if (autofitmargin != value)
				{
					autofitmargin = value;
					this.Invalidate();
				}
			}
		}

		public bool ShowOrigin
		{
			get { return showOrigin; }
			set
			{
				if (showOrigin != value)
				{
					showOrigin = value;
					updateAreas();
				}
			}
		}

		public bool DrawGrid
		{
			get { return drawGrid; }
			set
			{
				if (drawGrid != value)
				{
					drawGrid = value;
					this.Invalidate();
				}
			}
		}

		/// <summary>
		/// The title band reaches the painted bitmap at once, while the layout fields read by
		/// getTransform pick it up at the next updateAreas.
		/// </summary>
		public bool DrawProjectTitle
		{
			get { return this.drawProjectTitle; }
			set
			{
				if (drawProjectTitle != value)
				{
					drawProjectTitle = value;
					this.Invalidate();
				}
			}
		}

		#endregion


		#region methods: public


		/// <summary>
		/// Builds the world-to-client matrix; the calls prepend, so a point is first shifted by the
		/// area origin, then scaled, placed and flipped. Example: area origin (0,0), scale 50,
		/// drawAreaReal at X=40, Y=30, drawAreaAll height 400, no scrolling: world (2,1) maps to x
		/// = 2*50+40 = 140, y = 400-30-1*50 = 320.
		/// </summary>
		public Matrix getTransform()
		{
			this.myTransform = new Matrix();
			// The scroll offset is applied last to the point, matching OnPaint, which draws the
			// bitmap shifted by AutoScrollPosition.
			this.myTransform.Translate(AutoScrollPosition.X, AutoScrollPosition.Y);
			// Flips y so world y grows upwards on screen.
			this.myTransform.Multiply(new Matrix(1, 0, 0, -1, 0, 0));
			// After the flip, this puts world y = realArea2.Y at drawAreaReal.Y pixels above the
			// bottom of drawAreaAll.
			this.myTransform.Translate(this.drawAreaReal.X, -(this.drawAreaAll.Height - this.drawAreaReal.Y));

			this.myTransform.Scale(this.scale, this.scale);
			this.myTransform.Translate(-this.realArea2.X, -this.realArea2.Y);

			return this.myTransform;
		}




		#endregion

		#region methods: private


		/// <summary>
		/// Unions the objects' bounding boxes through a GraphicsPath and pads all four sides by
		/// autofitmargin times the larger side; the vertical pad uses the already-widened width.
		/// Example: bounds (0,0,20,10), margin 0.05: X=-1, Width=22, Y=-1.1, Height=12.2. An empty
		/// list gives (0,0,1,1).
		/// </summary>
		private RectangleF getRealAreaToShow()
		{
			RectangleF returnArea = new RectangleF(0, 0, 1, 1);
			if (objectsToDraw.Count > 0)
			{
				GraphicsPath gp = new GraphicsPath();

				for (int i = 0; i < objectsToDraw.Count; i++)
				{
					gp.AddRectangle(objectsToDraw[i].GetBoundingBox());
				}

				returnArea = gp.GetBounds();

				if (returnArea.Width > returnArea.Height)
				{
					returnArea.X -= autofitmargin * returnArea.Width;
					returnArea.Width += 2 * autofitmargin * returnArea.Width;
					returnArea.Y -= autofitmargin * returnArea.Width;
					returnArea.Height += 2 * autofitmargin * returnArea.Width;
				}
				else
				{
					returnArea.X -= autofitmargin * returnArea.Height;
					returnArea.Width += 2 * autofitmargin * returnArea.Height;
					returnArea.Y -= autofitmargin * returnArea.Height;
					returnArea.Height += 2 * autofitmargin * returnArea.Height;
				}

				// When the content lies wholly right of or above zero, the left or bottom edge
				// moves to 0 while the padded right or top edge stays put.
				if (showOrigin)
				{
					if (gp.GetBounds().X > 0)
					{
						returnArea.Width += returnArea.X;
						returnArea.X = 0f;
					}

					if (gp.GetBounds().Y > 0)
					{
						returnArea.Height += returnArea.Y;
						returnArea.Y = 0f;
					}
				}
			}

			return returnArea;
		}

		/// <summary>
		/// Recomputes the layout fields from the control size, options and world area, then
		/// notifies listeners and rebuilds the bitmap. It returns at once for a zero-size control.
		/// </summary>
		public void updateAreas()
		{
			if (Width <= 0 || Height <= 0) return;
			if (autofit)
			{
				realArea = getRealAreaToShow();

				//calculate new Real Area based on objects to draw...
			}
			// With auto-fit off, this starts again from the unwidened area, so repeated calls
			// don't pile up earlier widening.
			realArea2 = realArea;

			// The grid is set before the label margins are read, because those margins depend on
			// the grid's labels.
			myGrid.SetRect(realArea2);

			Size scrollableArea;

			scrollableArea = new Size();
			// In each dimension the layout spans the larger of the scroll minimum and the client
			// size.
			scrollableArea.Width = AutoScrollMinSize.Width > ClientSize.Width ? AutoScrollMinSize.Width : ClientSize.Width;
			scrollableArea.Height = AutoScrollMinSize.Height > ClientSize.Height ? AutoScrollMinSize.Height : ClientSize.Height;


			drawAreaAll = new Rectangle(0, 0, scrollableArea.Width, scrollableArea.Height);

			this.drawArea = new Rectangle(0, 0, scrollableArea.Width, scrollableArea.Height);
			this.drawArea.Width -= 2 * this.margin;
			this.drawArea.Height -= 2 * this.margin;
			this.drawArea.X += this.margin;
			this.drawArea.Y += this.margin;

			if (drawProjectTitle && myProject != null && myProject.ArrayLabel.Length > 0)
			{
				this.drawArea.Height -= 15;
			}
			this.drawAreaReal = new Rectangle(this.drawArea.X, this.drawArea.Y, this.drawArea.Width, this.drawArea.Height);

			// calculate margin for labels
			if (drawAxis)
			{
				// 6 pixels plus the widest labels: x labels sit below the plot, y labels to its
				// left.
				int marginBottom = 6 + this.myGrid.MaxXLabelSize.Height;
				int marginLeft = 6 + this.myGrid.MaxYLabelSize.Width;

				this.drawAreaReal.Width -= marginLeft;
				this.drawAreaReal.Height -= marginBottom;
				this.drawAreaReal.X += marginLeft;
				this.drawAreaReal.Y += marginBottom;
			}
			// calculate fitting for real area in draw area
			//
			float fx = this.drawAreaReal.Width / this.realArea2.Width;
			// fx and fy are pixels per world unit along each axis; the smaller one becomes the
			// uniform scale, so the whole world area fits.
			float fy = this.drawAreaReal.Height / this.realArea2.Height;
			int deltaDrawX = 0;
			int deltaDrawY = 0;
			float deltaRealX = 0f;
			float deltaRealY = 0f;
			//
			if (fx < fy)
			{
				// increase real y and decrease draw y
				//
				deltaDrawY = (int)(this.drawAreaReal.Height * fx / fy) - this.drawAreaReal.Height;
				// Here x is the tighter axis; the world height grows by the factor fy/fx, and the
				// draw height would shrink by fx/fy.
				deltaRealY = ((fy / fx * this.realArea2.Height) - this.realArea2.Height);
				this.scale = fx;
			}
			else
			{
				// increase real x and decrease draw x
				//
				deltaDrawX = (int)(this.drawAreaReal.Width * fy / fx) - this.drawAreaReal.Width;
				// Example: plot 400x200 pixels, world 10x10: fx=40, fy=20, so scale=20, deltaRealX
				// = 40/20*10-10 = 10 (world width becomes 20) and deltaDrawX = 400*20/40-400 =
				// -200.
				deltaRealX = ((fx / fy * this.realArea2.Width) - this.realArea2.Width);
				scale = fy;
			}
			//
			// the real area will now be resized on full size in the draw area
			if (this.useFullCanvas)
			{
				// The world area widens to fill the plot, and the grid is reset so its lines cover
				// the added extent.
				this.realArea2.Height += deltaRealY;
				this.realArea2.Width += deltaRealX;

				// Without ShowOrigin, the added extent is split evenly on both sides, centring the
				// content; with it, the extent goes only right and up, so the origin stays at the
				// left and bottom edges.
				if (!ShowOrigin)
				{
					this.realArea2.Y -= 0.5f * deltaRealY;
					this.realArea2.X -= 0.5f * deltaRealX;
				}
				// set RealArea
				//
				this.myGrid.SetRect(realArea2);
			}
			else
			{
				// now take deltaDraw
				SBTools.ResizeRectangle(ref this.drawAreaReal, deltaDrawX, deltaDrawY);
				// deltaDraw values here are zero or negative, taken from the tighter axis only.
				SBTools.ResizeRectangle(ref this.drawArea, deltaDrawX, deltaDrawY);
			}
			// Listeners are notified before the bitmap is rebuilt; neither step invalidates the
			// control.
			RaiseSideViewChangedEvent();
			UpdateSideview();
		}

		/// <summary>
		/// Suppressed while LineArrayApplication.SuspendEvents is nonzero. The handler is copied to
		/// a local so it cannot become null between the check and the call.
		/// </summary>
		private void RaiseSideViewChangedEvent()
		{
			if (LineArrayApplication.SuspendEvents != 0)
			{
				return;
			}
			SideViewChangedDelegate handler = this.SideViewChangedEvent;
			if (handler != null)
			{
				handler(null);
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			
			try
			{
				// Any exception from the layout is discarded, so a resize never throws; the layout
				// fields keep whatever state they had reached.
				updateAreas();
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Renders the full scrollable area into a new bitmap without background, then swaps it in
		/// before disposing the old one, so displayImage never refers to a disposed bitmap. Skipped
		/// while SuspendEvents is nonzero.
		/// </summary>
		private void UpdateSideview()
		{
			if (LineArrayApplication.SuspendEvents != 0) return;

			Size scrollableArea;

			scrollableArea = new Size();
			scrollableArea.Width = AutoScrollMinSize.Width > ClientSize.Width ? AutoScrollMinSize.Width : ClientSize.Width;
			scrollableArea.Height = AutoScrollMinSize.Height > ClientSize.Height ? AutoScrollMinSize.Height : ClientSize.Height;

			Bitmap b = new Bitmap(scrollableArea.Width, scrollableArea.Height);
			using (Graphics gb = Graphics.FromImage(b))
			{
				drawSideviewOnGraphics(gb, scrollableArea.Width, scrollableArea.Height, false);
			}
			Bitmap old = displayImage;
			displayImage = b;
			if (old != null)
			{
				old.Dispose();
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			// The bitmap is rebuilt on every paint, so displayImage always matches the latest
			// state; the previous bitmap is disposed.
			UpdateSideview();
			if (displayImage != null)
			{
				// AutoScrollPosition is zero or negative, so scrolling slides the bitmap under the
				// client area.
				e.Graphics.DrawImage(displayImage, AutoScrollPosition.X, AutoScrollPosition.Y);
			}
		}

		/// <summary>
		/// Draws onto any Graphics of the given size, recomputing the layout of updateAreas in
		/// locals; it leaves the layout fields alone but replaces myTransform. Off the UI thread it
		/// returns g without drawing.
		/// </summary>
		public Graphics drawSideviewOnGraphics(Graphics g, int width, int height, bool withBackground)
		{
			if (InvokeRequired)
			{
				return g;
			}
			// This local hides the field, so the fitting below does not change the control's
			// layout.
			RectangleF realArea2 = new RectangleF(RealArea.Location,RealArea.Size);

			if (autofit)
			{
				realArea2 = getRealAreaToShow();
				//calculate new Real Area based on objects to draw...
			}

			Grid myGridtmp = new Grid(realArea2);

			Rectangle drawAreaAllTmp = new Rectangle(0, 0, width, height);

			Rectangle drawAreaTmp = new Rectangle(0, 0, width, height);

			drawAreaTmp.Width -= 2 * this.margin;
			drawAreaTmp.Height -= 2 * this.margin;
			drawAreaTmp.X += this.margin;
			drawAreaTmp.Y += this.margin;

			if (drawProjectTitle && myProject != null && myProject.ArrayLabel.Length > 0)
			{
				drawAreaTmp.Height -= 15;
			}
			Rectangle drawAreaRealTmp = new Rectangle(drawAreaTmp.X, drawAreaTmp.Y, drawAreaTmp.Width, drawAreaTmp.Height);

			// calculate margin for labels
			if (drawAxis)
			{
				int marginBottom = 6 + myGridtmp.MaxXLabelSize.Height;
				int marginLeft = 6 + myGridtmp.MaxYLabelSize.Width;

				drawAreaRealTmp.Width -= marginLeft;
				drawAreaRealTmp.Height -= marginBottom;
				drawAreaRealTmp.X += marginLeft;
				drawAreaRealTmp.Y += marginBottom;
			}
			// calculate fitting for real area in draw area
			//
			float fx = drawAreaRealTmp.Width / realArea2.Width;
			float fy = drawAreaRealTmp.Height / realArea2.Height;
			int deltaDrawX = 0;
			int deltaDrawY = 0;
			float deltaRealX = 0f;
			float deltaRealY = 0f;

			float scaleTmp = 1;
			//
			if (fx < fy)
			{
				// increase real y and decrease draw y
				//
				deltaDrawY = (int)(drawAreaRealTmp.Height * fx / fy) - drawAreaRealTmp.Height;
				deltaRealY = ((fy / fx * realArea2.Height) - realArea2.Height);
				scaleTmp = fx;
			}
			else
			{
				// increase real x and decrease draw x
				//
				deltaDrawX = (int)(drawAreaRealTmp.Width * fy / fx) - drawAreaRealTmp.Width;
				deltaRealX = ((fx / fy * realArea2.Width) - realArea2.Width);
				scaleTmp = fy;
			}
			//
			// the real area will now be resized on full size in the draw area
			if (this.useFullCanvas)
			{
				realArea2.Height += deltaRealY;
				realArea2.Width += deltaRealX;

				if (!ShowOrigin)
				{
					realArea2.Y -= 0.5f * deltaRealY;
					realArea2.X -= 0.5f * deltaRealX;
				}
				// set RealArea
				//
				myGridtmp.SetRect(realArea2);
			}
			else
			{
				// now take deltaDraw
				SBTools.ResizeRectangle(ref drawAreaRealTmp, deltaDrawX, deltaDrawY);
				SBTools.ResizeRectangle(ref drawAreaTmp, deltaDrawX, deltaDrawY);
			}
			// Same matrix as getTransform, but without the scroll offset and sized to the given
			// surface.
			myTransform = new Matrix();

			myTransform.Multiply(new Matrix(1, 0, 0, -1, 0, 0));
			myTransform.Translate(drawAreaRealTmp.X, -(drawAreaAllTmp.Height - drawAreaRealTmp.Y));

			myTransform.Scale(scaleTmp, scaleTmp);
			myTransform.Translate(-realArea2.X, -realArea2.Y);

			Region clip;
			// With background, the whole surface is filled white. Otherwise, with axes, only the
			// frame around the plot is filled and the plot stays transparent. The excluded
			// rectangle turns the bottom-based Y into a top-based one: height 400, Y 30, plot
			// height 300 gives top 70.
			if (withBackground)
			{
				g.FillRectangle(Brushes.White, 0, 0, width, height);
			}
			else
			{
				if (drawAxis)
				{
					clip = new Region(drawAreaAllTmp);
					clip.Exclude(new Rectangle(drawAreaRealTmp.X, drawAreaAllTmp.Height - drawAreaRealTmp.Height - drawAreaRealTmp.Y, drawAreaRealTmp.Width, drawAreaRealTmp.Height));
					g.Clip = clip;

					g.FillRectangle(Brushes.White, 0, 0, width, height);
				}
			}


			g.Transform = myTransform;
			// Set after the transform, so the region is in world units and clips object drawing to
			// realArea2.
			g.Clip = new Region(realArea2);

			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;


			float[] xpos = myGridtmp.X;
			float[] ypos = myGridtmp.Y;
			Pen p;
			if (this.DrawGrid)
			{
				// Pen widths are scaled by the transform, so 1/scale gives lines one pixel wide.
				p = new Pen(Color.LightGray, 1f / scaleTmp);
				for (int i = 0; i < xpos.Length; i++)
					g.DrawLine(p, xpos[i], realArea2.Y, xpos[i], realArea2.Y + realArea2.Height);
				for (int i = 0; i < ypos.Length; i++)
					g.DrawLine(p, realArea2.X, ypos[i], realArea2.X + realArea2.Width, ypos[i]);
			}

			// Option flags passed to each object's own drawing.
			Hashtable objectProperties = new Hashtable();

			objectProperties.Add("sideview.drawLevelLines", this.DrawLevelLines);
			objectProperties.Add("sideview.drawFocalPoint", this.DrawFocalPoint);
			objectProperties.Add("sideview.drawOpeningAngle", this.DrawOpeningAngle);
			objectProperties.Add("sideview.drawSteeringAngle", this.DrawSteeringAngle);

			if (this.DrawLevelLines && myProject != null)
			{
				// These seeds stay as they are (min above max) when there are no audience areas or
				// no calculator result.
				float minL = 2000;
				float maxL = -2000;
				for (int i = 0; i < myProject.AudienceAreaCount; i++)
				{
					AudienceArea myAA = myProject.GetAudienceArea(i);
					if (myProject.AreaPressureCalculator.HasResult)
					{
						float[] levels = myProject.AreaPressureCalculator.getLevelForAudienceArea(myAA, myProject.Array.WithPreEQ, SBTools.SelectedFrequencyIndex, SBTools.SelectedMappingAveragingIndex, SBTools.AWeighted);
						float minLevel = SBTools.GetMinInArray(levels);
						float maxLevel = SBTools.GetMaxInArray(levels);
						minL = Math.Min(minL, minLevel);
						maxL = Math.Max(maxL, maxLevel);
					}
				}

				objectProperties.Add("sideview.AbsMinLevel", minL);
				objectProperties.Add("sideview.AbsMaxLevel", maxL);
			}

			for (int i = 0; i < objectsToDraw.Count; i++)
			{
				objectsToDraw[i].drawOnSideView(g, scaleTmp, objectProperties);
			}

			// Clipping is removed so the axes and labels can draw outside the plot.
			g.ResetClip();


			// Achsen zeichnen
			//
			//
			if (drawAxis)
			{
				p = new Pen(Color.Black, 1f / scaleTmp);
				Font f = SBTools.SmallFont;
				StringFormat sfX = new StringFormat();
				sfX.Alignment = StringAlignment.Center;
				sfX.LineAlignment = StringAlignment.Near;
				StringFormat sfY = new StringFormat();
				sfY.Alignment = StringAlignment.Far;
				sfY.LineAlignment = StringAlignment.Center;
				// box
				g.DrawLine(p, realArea2.X, realArea2.Y, realArea2.X + realArea2.Width, realArea2.Y);
				g.DrawLine(p, realArea2.X, realArea2.Y, realArea2.X, realArea2.Y + realArea2.Height);
				g.DrawLine(p, realArea2.X + realArea2.Width, realArea2.Y, realArea2.X + realArea2.Width, realArea2.Y + realArea2.Height);
				g.DrawLine(p, realArea2.X, realArea2.Y + realArea2.Height, realArea2.X + realArea2.Width, realArea2.Y + realArea2.Height);
				// X Achse
				//
				float last = 0;

				// A tick label is drawn only once its position passes last, which is set to the
				// label position plus 1.5 label widths in world units. With scale 20 and 30-pixel
				// labels, the next x label must be 2.25 units further on.
				if (xpos.Length > 0)
				{
					last = xpos[0] - 1;
					for (int i = 0; i < xpos.Length; i++)
					{
						if (xpos[i] >= last)
						{
							g.DrawLine(p, xpos[i], realArea2.Y, xpos[i], realArea2.Y - (4f / scaleTmp));
							// Inside the container the label is placed at the tick, scaled back to
							// pixels and flipped upright; EndContainer restores the world
							// transform.
							GraphicsContainer gContainer = g.BeginContainer();
							g.TranslateTransform(xpos[i], realArea2.Y - (6f / scaleTmp));
							g.ScaleTransform(1f / scaleTmp, 1f / scaleTmp);
							g.MultiplyTransform(new Matrix(1, 0, 0, -1, 0, 0));
							g.DrawString(myGridtmp.getX(i), f, Brushes.Black, 0, 0, sfX);
							g.EndContainer(gContainer);
							last = xpos[i] + 1.5f * myGridtmp.MaxXLabelSize.Width/scaleTmp;
						}
					}
				}
				if (ypos.Length > 0)
				{
					// Y labels are thinned the same way, with one label height of spacing.
					last = ypos[0] - 1;
					for (int i = 0; i < ypos.Length; i++)
					{
						if (ypos[i] >= last)
						{
							g.DrawLine(p, realArea2.X, ypos[i], realArea2.X - (4f / scaleTmp), ypos[i]);
							GraphicsContainer gContainer = g.BeginContainer();
							g.TranslateTransform(realArea2.X - (6f / scaleTmp), ypos[i]);
							g.ScaleTransform(1f / scaleTmp, 1f / scaleTmp);
							g.MultiplyTransform(new Matrix(1, 0, 0, -1, 0, 0));
							g.DrawString(myGridtmp.getY(i), f, Brushes.Black, 0, 0, sfY);
							g.EndContainer(gContainer);
							last = ypos[i] + myGridtmp.MaxYLabelSize.Height/scaleTmp;
						}
					}
				}
				// The length unit is drawn just below and left of the plot's lower-left corner.
				Font f2 = SBTools.SmallFontBold;
				StringFormat sfOrigin = new StringFormat();
				sfOrigin.Alignment = StringAlignment.Far;
				sfOrigin.LineAlignment = StringAlignment.Near;
				GraphicsContainer gContainer2 = g.BeginContainer();
				g.TranslateTransform(realArea2.X - (6f / scaleTmp), realArea2.Y - (6f / scaleTmp));
				g.ScaleTransform(1f / scaleTmp, 1f / scaleTmp);
				g.MultiplyTransform(new Matrix(1, 0, 0, -1, 0, 0));
				g.DrawString(SBTools.GetUnitOfLength(), f2, Brushes.Black, 0, 0, sfOrigin);
				g.EndContainer(gContainer2);
			}

			// Name des Arrays
			//
			//
			if (drawProjectTitle && myProject != null && myProject.ArrayLabel.Length > 0)
			{
				// The world transform is dropped; the flips and translations below cancel
				// vertically, so the label is centred horizontally with its bottom edge at half
				// its height plus 13 pixels below the top.
				g.ResetTransform();
				g.MultiplyTransform(new Matrix(1, 0, 0, -1, 0, 0));
				g.TranslateTransform(drawAreaAllTmp.X, -drawAreaAllTmp.Height);

				StringFormat sf = new StringFormat();
				sf.Alignment = StringAlignment.Center;
				sf.LineAlignment = StringAlignment.Far;
				GraphicsContainer gContainer3 = g.BeginContainer();
				g.TranslateTransform(drawAreaAllTmp.Width / 2, drawAreaAllTmp.Height);
				g.MultiplyTransform(new Matrix(1,0,0,-1, 0 ,0));
				Font myFont = new Font("Microsoft Sans Serif", 15f, GraphicsUnit.Pixel);
				SizeF fSize = g.MeasureString(myProject.ArrayLabel, myFont);
				int length = (int)fSize.Width;
				g.DrawString(myProject.ArrayLabel, myFont, Brushes.Black, 0, (int)(fSize.Height / 2) + 13, sf);
				g.EndContainer(gContainer3);
			}
			return g;
		}




		/// <summary>
		/// Duplicates are ignored; a change on a registered object recomputes the layout through
		/// OnSideViewChanged.
		/// </summary>
		private void registerObjectToDraw(ISideView aObjectToDraw)
		{
			if (!objectsToDraw.Contains(aObjectToDraw))
			{
				aObjectToDraw.SideViewChangedEvent += new SideViewChangedDelegate(OnSideViewChanged);
				objectsToDraw.Add(aObjectToDraw);
			}
		}




		/// <summary>
		/// Passing the current project does nothing. On a switch, the old project's handlers and
		/// list entry are removed before the new one is subscribed. aProject must not be null,
		/// since its events are subscribed directly.
		/// </summary>
		public void registerProject(BW1Project aProject)
		{
			if (myProject != aProject)
			{
				if (myProject != null)
				{
					myProject.SBPropertyChangedEvent -= new SBPropertyChangedEventHandler(myProject_SBPropertyChangedEvent);
					myProject.AreaPressureCalculator.PressureCalculatorEvent -= OnPressureCalculatorEvent;
					myProject.SideViewChangedEvent -= new SideViewChangedDelegate(this.OnSideViewChanged);
					objectsToDraw.Remove((ISideView)myProject);
				}
				myProject = aProject;
				myProject.SBPropertyChangedEvent += new SBPropertyChangedEventHandler(myProject_SBPropertyChangedEvent);
				myProject.AreaPressureCalculator.PressureCalculatorEvent += OnPressureCalculatorEvent;
				registerObjectToDraw(aProject);
			}
		}

		/// <summary>
		/// Redraws after a calculation only when level lines are shown and the project has audience
		/// areas.
		/// </summary>
		public void OnPressureCalculatorEvent()
		{
			if (myProject != null)
			{
				if (DrawLevelLines)
				{
					if (myProject.AudienceAreaCount > 0)
					{
						DoRefresh();
					}
				}
			}
		}

		public void OnSideViewChanged(ISideView sender)
		{
			updateAreas();
		}

		/// <summary>
		/// A unit change alters the label text and so the label margins.
		/// </summary>
		public void OnUnitChanged()
		{
			updateAreas();
			this.Invalidate();
		}


		/// <summary>
		/// Any button selects the audience area under the cursor; a single left click on a focal
		/// point starts a drag and skips base, so no MouseDown event is raised for it.
		/// isOverAudienceArea returns -1 without a project, so the count check never touches a null
		/// project.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			int audienceAreaUnderCursor = isOverAudienceArea(e);
			if (audienceAreaUnderCursor >= 0 && audienceAreaUnderCursor < myProject.AudienceAreaCount)
			{
				myProject.GetAudienceArea(audienceAreaUnderCursor).IsSelected = true;
			}



			if (e.Button == MouseButtons.Left && e.Clicks == 1)
			{
				int p = isOverFocalPoint(e);
				if (p >= 0)
				{
					moveFocalPoint = p;

					myProject.Array.AutoUpdateDisabled = true;


                    degreesBeforeMoving = myProject.Array.LobeParameter.Lobes[moveFocalPoint].IsAngleControlled;

					Matrix m = getTransform();
					m.Invert();

					PointF mapped = SBTools.transform(m, e.X, e.Y);

					// In world coordinates a focal point's x is the lobe's FocalPoint.X plus the
					// array's Position.Y; the offset is focal point minus mouse point.
					movePointDelta = new PointF((float)(myProject.Array.LobeParameter.Lobes[p].FocalPoint.X + myProject.Array.Position.Y - mapped.X), myProject.Array.LobeParameter.Lobes[p].FocalPoint.Y - mapped.Y);

					return;
				}
			}

			base.OnMouseDown(e);
		}




		
		#region isOverXXXX

		/// <summary>
		/// Maps each lobe's focal point to client pixels and returns the first index within a
		/// 3-pixel square of the click, or -1.
		/// </summary>
		private int isOverFocalPoint(MouseEventArgs e)
		{
			int range = 3;

			Point clickPos = new Point(e.X, e.Y);
			Matrix m = getTransform();

			if (myProject != null)
			{

				for (int i = 0; i < myProject.Array.LobeParameter.Lobes.Length; i++)
				{
					PointF[] pts = new PointF[] { new PointF((float)(myProject.Array.LobeParameter.Lobes[i].FocalPoint.X + myProject.Array.Position.Y), myProject.Array.LobeParameter.Lobes[i].FocalPoint.Y) };
					m.TransformPoints(pts);
					
					if (
						clickPos.X >= pts[0].X - range &&
						clickPos.X <= pts[0].X + range)
					{
						if (
						  clickPos.Y >= pts[0].Y - range &&
						  clickPos.Y <= pts[0].Y + range)
						{
							return i;
						}
					}
				}
			}

			return -1;
		}



		/// <summary>
		/// For each area whose P1 lies left of P2 on screen, interpolates the segment's y at the
		/// click x and returns the first area within 10 pixels vertically, or -1.
		/// </summary>
		private int isOverAudienceArea(MouseEventArgs e)
		{
			int tolerance = 10;

			Point clickPos = new Point(e.X, e.Y);

			Matrix m = getTransform();

			if (myProject != null)
			{
				for (int i = 0; i < myProject.AudienceAreaCount; i++)
				{
					PointF[] pts = new PointF[] { new PointF(myProject.GetAudienceArea(i).P1.X, myProject.GetAudienceArea(i).P1.Y),
              new PointF(myProject.GetAudienceArea(i).P2.X, myProject.GetAudienceArea(i).P2.Y) };
					m.TransformPoints(pts);

					if (clickPos.X >= pts[0].X && clickPos.X <= pts[1].X)
					{
						int lineY = (int)(pts[0].Y + (clickPos.X - pts[0].X) * (pts[1].Y - pts[0].Y) / (pts[1].X - pts[0].X));
						if (clickPos.Y >= lineY - tolerance && clickPos.Y <= lineY + tolerance)
						{
							return i;
						}
					}
				}
			}


			return -1;
		}

		#endregion

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (moveFocalPoint >= 0)
			{
				
				try
				{
					int i = moveFocalPoint;
					// The drag index is cleared before further work, so anything that runs during
					// setFocalPoint sees no drag in progress.
					moveFocalPoint = -1;

					if (movedFocalPoint)
					{
						setFocalPoint(e,i);
					}

					myProject.Array.LobeParameter.Lobes[i].IsAngleControlled = degreesBeforeMoving;
				}
				finally
				{
					// Runs even if setting the point throws, so auto-update is never left
					// disabled.
					myProject.Array.AutoUpdateDisabled = false;
					myProject.AutoUpdate = true;
				}
			}
			movedFocalPoint = false;
		}

		


		/// <summary>
		/// Clamps the mouse to DrawAreaReal's edges, maps it to world units, adds the grab offset
		/// and subtracts the array's Position.Y to get the lobe-relative focal point.
		/// </summary>
		private void setFocalPoint(MouseEventArgs e, int lobeIndex)
		{
			Matrix m = getTransform();
			m.Invert();

			int mX = Math.Min(this.DrawAreaReal.Right, Math.Max(this.DrawAreaReal.Left, e.X));

			int mY = Math.Min(this.DrawAreaReal.Bottom, Math.Max(this.DrawAreaReal.Top, e.Y));

			PointF[] pts = new PointF[] { new PointF(mX, mY) };
			m.TransformPoints(pts);

			pts[0].X += this.movePointDelta.X;
			pts[0].Y += this.movePointDelta.Y;
			pts[0].X -= (float)myProject.Array.Position.Y;

			myProject.Array.LobeParameter.Lobes[lobeIndex].FocalPoint = pts[0];
			DoRefresh();
		}

		/// <summary>
		/// Marshals to the UI thread when needed; Refresh repaints at once, and OnPaint rebuilds
		/// the bitmap.
		/// </summary>
		public void DoRefresh()
		{
			if (this.InvokeRequired)
			{
				this.Invoke((MethodInvoker)delegate
				{
					displayImage = null;
					this.Refresh();
				});
			}
			else
			{
				displayImage = null;
				this.Refresh();
			}
		}
		
		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (moveFocalPoint >= 0)
			{
				// A move without the left button means the button was released elsewhere, so the
				// drag ends here.
				if (e.Button != MouseButtons.Left)
				{
					OnMouseUp(e);
					return;
				}
				this.Cursor = Cursors.SizeAll;
				movedFocalPoint = true;
				// While dragging, the lobe is not angle-controlled, so the focal point sets it.
				myProject.Array.LobeParameter.Lobes[moveFocalPoint].IsAngleControlled = false;
				// IsEmpty lets the first move through.
				if (this.lastMousePosition.IsEmpty || e.X != this.lastMousePosition.X || e.Y != this.lastMousePosition.Y)
				{
					Matrix  m = getTransform();

					// The left limit is the screen x of world x = array Position.Y + 1, so a focal
					// point cannot be dragged to or behind the array.
					PointF pY0 = SBTools.transform(m, (float)myProject.Array.Position.Y+1, 0);

					// Bottom-based plot edges are turned into top-based client y: top =
					// drawAreaAll.Height - Bottom, bottom = drawAreaAll.Height - Y.
					Point minScreen = this.PointToScreen(new Point((int)pY0.X, this.drawAreaAll.Height - this.DrawAreaReal.Bottom));
					Point maxScreen = this.PointToScreen(new Point(this.DrawAreaReal.Right, this.drawAreaAll.Height - this.DrawAreaReal.Y));

					if(Cursor.Position.X < minScreen.X)
						Cursor.Position = new Point(minScreen.X, Cursor.Position.Y);
					else if(Cursor.Position.X > maxScreen.X - 3)
						Cursor.Position = new Point(maxScreen.X-3, Cursor.Position.Y);

					if (Cursor.Position.Y < minScreen.Y + 3)
						Cursor.Position = new Point(Cursor.Position.X, minScreen.Y + 3);
					else if (Cursor.Position.Y > maxScreen.Y - 3)
						Cursor.Position = new Point(Cursor.Position.X, maxScreen.Y - 3);

					this.lastMousePosition.X = e.X;
					this.lastMousePosition.Y = e.Y;
					setFocalPoint(e, moveFocalPoint);
				}
			}
			else
			{
				// Hover feedback only: focal points take precedence over audience areas.
				if (isOverFocalPoint(e) >= 0)
				{
					this.Cursor = Cursors.SizeAll;
				}
				else if (isOverAudienceArea(e) >= 0)
				{
					this.Cursor = Cursors.Hand;
				}
				else
				{
					this.Cursor = Cursors.Default;
				}
			}
		}

		/// <summary>
		/// Only title and selection changes trigger a redraw here; other properties are ignored.
		/// </summary>
		private void myProject_SBPropertyChangedEvent(string property, object sender)
		{
			switch (property)
			{
				case "ProjectTitle":
				case "AudienceArea.Selected":
					DoRefresh();
					break;
			}
		}

		#endregion


	}
}
