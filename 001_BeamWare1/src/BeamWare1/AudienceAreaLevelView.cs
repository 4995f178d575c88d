/*
 * Plots sound pressure level along an audience area as a line graph on a scrollable panel. The
 * constructor hooks pressure calculator, unit and frequency events, which clear the cached bitmap
 * and repaint, and scaling changes, which repaint only for two property names. Each OnPaint
 * rebuilds an off-screen bitmap through UpdatePaintBitmap, drawing a grid and the level curve in
 * y-up coordinates, then draws it at the scroll offset. The y-axis rectangle found while drawing
 * is kept so mouse moves and left clicks over it change the cursor or raise
 * SBPropertyChangedEvent.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace BeamWare1
{
	/// <summary>
	/// Summary description for AudienceAreaLevelView.
	/// </summary>
	public class AudienceAreaLevelView : Panel
	{
		// member variables:-
		private AudienceArea myAudienceArea;

		// events:-
		public event SBPropertyChangedEventHandler SBPropertyChangedEvent;

		// constants:-
		private int margin = 5;

		/// <summary>
		/// Stays Empty until a result has been plotted; it holds y-down client coordinates
		/// converted from the grid's y-up clip, so mouse hit tests use it directly.
		/// </summary>
		private Rectangle boundsYAxis = Rectangle.Empty;

		public AudienceAreaLevelView(	AudienceArea anAudienceArea	)
		{
			// set properties:-
			this.BackColor = Color.White;

			// set local variables:-
			myAudienceArea = anAudienceArea;
			// Also the lower bound for the bitmap size: a client area smaller than 150x85 gets
			// scrollbars while the bitmap is still drawn at least this large.
			this.AutoScrollMinSize = new Size( 150, 85 );
			if( myAudienceArea.project.AreaPressureCalculator != null )
			{
				myAudienceArea.project.AreaPressureCalculator.PressureCalculatorEvent += 
														  new PressureCalculatorDelegate( OnPressureCalculatorEvent );
				myAudienceArea.project.AreaPressureCalculator.IsActivated = true;
			}
			// One parameterless handler serves all three events, so these delegate types must take
			// no arguments.
			SBTools.UnitChangedEvent +=
				new UnitChangedEventHandler(OnPressureCalculatorEvent);
			SBTools.FrequencyChangedEvent +=
				new SelectedFrequenzChangedEventHandler(OnPressureCalculatorEvent);
			LineArrayApplication.Settings.ScalingChanged +=
				new SBPropertyChangedEventHandler(OnScalingChangedEvent);

			// assign styles:-
			this.SetStyle(	ControlStyles.SupportsTransparentBackColor, true );
			// UserPaint with AllPaintingInWmPaint suppresses the background erase so the single
			// bitmap draw does not flicker; ResizeRedraw repaints on every resize, rebuilding the
			// bitmap at the new size.
			this.SetStyle(	ControlStyles.DoubleBuffer, true );
			this.SetStyle(	ControlStyles.UserPaint, true );
			this.SetStyle(	ControlStyles.AllPaintingInWmPaint, true );
			this.SetStyle(	ControlStyles.ResizeRedraw, true );
		}

		public void OnPressureCalculatorEvent(	)
		{
			// clear snapshot of graphical AudienceArea:-
			paintBitmap = null;

			// Calculator events may arrive off the UI thread; BeginInvoke queues Refresh there
			// without blocking the caller.
			if( this.InvokeRequired )
			{
				base.BeginInvoke( new MethodInvoker( this.Refresh ), new object[]{} );
			}
			else
			{
				this.Refresh();
			}
		}

		public void OnScalingChangedEvent(	string property,
										object sender	)
		{
			// Any other property name is ignored.
			if(	property == "LevelViewScalingChanged" )
			{
				this.Refresh();
			}
			else if(	property == "ReferenceLine1Changed" )
			{
				this.Refresh();
			}
		}

		// snapshot of graphical AudienceArea:-
		private Bitmap paintBitmap = null;
		/// <summary>
		/// Size is the larger of AutoScrollMinSize and ClientSize per axis, e.g. client 100x200
		/// with minimum 150x85 gives 150x200. The finished buffer replaces paintBitmap only at the
		/// end.
		/// </summary>
		private void UpdatePaintBitmap(	)
		{
			// create helper objects:-
			Size size = new Size();
			size.Width = ( this.AutoScrollMinSize.Width > this.ClientSize.Width ) ? this.AutoScrollMinSize.Width : this.ClientSize.Width;
			size.Height = ( this.AutoScrollMinSize.Height > this.ClientSize.Height ) ? this.AutoScrollMinSize.Height : this.ClientSize.Height;
			Bitmap paintBitmapBuffer = new Bitmap( size.Width, size.Height );
			Graphics graphics = Graphics.FromImage( paintBitmapBuffer );

			// set graphics attributes:-
			graphics.FillRectangle( Brushes.White, 0, 0, paintBitmapBuffer.Width, paintBitmapBuffer.Height );
			graphics.SmoothingMode = SmoothingMode.AntiAlias;

			////// set coordinate system:-
			// y-up not y-down:-
			graphics.TranslateTransform( AutoScrollPosition.X, AutoScrollPosition.Y );
			// Transforms are prepended, so a point is shifted by -height, flipped, then scrolled:
			// y=0 lands on the bottom row and y=height on the top.
			graphics.MultiplyTransform( new Matrix( 1, 0, 0, -1, 0, 0 ) );
			graphics.TranslateTransform( 0, -size.Height );

			// local variables:-
			float[] levels;
			float ymin;
			float yrange;
			float range;
			SBGrid grid;
			Rectangle boundsGridClip;

			// Without a result only the white background is drawn and boundsYAxis keeps its
			// previous value.
			if( myAudienceArea.project.AreaPressureCalculator.HasResult )
			{
				////// get data ready for painting:-
				// local variables:-
				levels = myAudienceArea.project.AreaPressureCalculator.
							getLevelForAudienceArea(	myAudienceArea,
														myAudienceArea.project.Array.WithPreEQ,
														SBTools.SelectedFrequencyIndex,
														SBTools.SelectedMappingAveragingIndex,
														SBTools.AWeighted );
				ymin = 0;
				yrange = 0;
				// Despite its name, yrange holds the top of the axis, not its span.
				if( LineArrayApplication.Settings.LevelViewScaleAutomatically )
				{
					ymin = SBTools.GetMinInArray( levels );
					yrange = SBTools.GetMaxInArray( levels );
					// Returning here leaves paintBitmap as the previous snapshot, or null, in
					// which case the DrawImage exception is swallowed in OnPaint.
					if(	ymin == yrange )
					{
						// error occurred - levels are not valid numbers - abort!
						graphics.Dispose();
						paintBitmapBuffer.Dispose();
						return;
					}
					if( LineArrayApplication.Settings.LevelViewScaleFixedRange )
					{
						// E.g. max 93.2 with RoundUp 10 and Range 40: ceiling gives 94, remainder
						// 4 adds 6 to reach 100, and ymin becomes 60.
						yrange = (float)Math.Ceiling( yrange );	// avoid problems with not "full" numbers!
						if( yrange%LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp != 0 )
						{
							yrange += LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp
									  - ( yrange%LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp );
						}
						ymin = yrange - LineArrayApplication.Settings.LevelViewScaleFixedRangeRange;
					}
					else
					{
						// Pads by 5 percent; the second line uses the already lowered ymin, so min
						// 80 and max 100 give 79 and 101.05.
						ymin -= ( 0.05f * ( yrange - ymin ) );
						yrange += ( 0.05f * ( yrange - ymin ) );
					}
				}
				else
				{
					ymin = LineArrayApplication.Settings.LevelViewLowerLimit;
					yrange = LineArrayApplication.Settings.LevelViewUpperLimit;
				}
				range = 0;
				// When both ends share one X, an x-span of 1 keeps the grid from having zero
				// width.
				if ((myAudienceArea.P2.X - myAudienceArea.P1.X) == 0)
				{
					range = 1;
				}
				// create helper objects:-
                grid = new SBGrid(graphics, new Rectangle(margin, margin, size.Width - (2 * margin), size.Height - (2 * margin)),
							new RectangleF(	SBTools.ConvertLength( myAudienceArea.P1.X ),
											ymin,
											SBTools.ConvertLength( range + myAudienceArea.P2.X - myAudienceArea.P1.X ),
                            	        	yrange - ymin ) );
				grid.WithGridLines = true;
				grid.UnitX = SBTools.GetUnitOfLength();
				grid.UnitY = "dB";
				grid.MarginY = 1.2f;
				grid.Paint();
				boundsGridClip = grid.Clip;
				// Flips the grid's y-up clip into y-down coordinates: y becomes height minus y
				// minus clip height.
				boundsYAxis =new Rectangle( grid.yAxisClip.X, size.Height- grid.yAxisClip.Y - grid.yAxisClip.Height, grid.yAxisClip.Width, grid.yAxisClip.Height);
				graphics.SetClip( boundsGridClip );

				// plot SPL curve:-
				float widthToLength = (float)(boundsGridClip.Width/myAudienceArea.Length);
				float heightTolevel = (float)boundsGridClip.Height/(yrange-ymin);
				for( int i=1; i<levels.Length; i++ )
				{
					// Samples are spread evenly over Length, e.g. 5 levels over length 20 sit at
					// 0, 5, 10, 15 and 20.
					float xi1 = (float)(myAudienceArea.Length*(i-1))/(float)(levels.Length-1);	// project coords
					xi1 = xi1*widthToLength+boundsGridClip.X;				// bitmap coords
					float xi2 = (float)(myAudienceArea.Length*(i))/(float)(levels.Length-1);	// project coords
					xi2 = xi2*widthToLength+boundsGridClip.X;				// bitmap coords

					float yi1 = ( levels[i-1]-ymin)*heightTolevel+boundsGridClip.Y;			// bitmap coords
					float yi2 = ( levels[i]-ymin)*heightTolevel+boundsGridClip.Y;			// bitmap coords
					// A non-finite end point drops only that segment, leaving a gap in the curve.
					if(	float.IsNaN(yi1) || float.IsNegativeInfinity(yi1) || float.IsPositiveInfinity(yi1) ||
						float.IsNaN(yi2) || float.IsNegativeInfinity(yi2) || float.IsPositiveInfinity(yi2) )
					{
						// error occurred - levels are not valid numbers - skip!
						continue;
					}
					graphics.DrawLine( new Pen( Color.Black, 1.0f ), xi1, yi1, xi2, yi2 );

				}
			}

			// return:-
			graphics.Dispose();
			// Swapping before disposing keeps paintBitmap pointing at a live bitmap.
			Bitmap oldPaintBitmap = paintBitmap;
			paintBitmap = paintBitmapBuffer;
			if( oldPaintBitmap != null )
			{
				oldPaintBitmap.Dispose();
			}
		}

		/// <summary>
		/// Selection goes straight to the model; base.OnGotFocus is not called.
		/// </summary>
		protected override void OnGotFocus(	EventArgs e	)
		{
			// pass to model:-
			myAudienceArea.IsSelected = true;
		}

		protected override void OnPaint(	PaintEventArgs e	)
		{
			// update snapshot of graphical AudienceArea:-
			UpdatePaintBitmap();

			// refresh graphical AudienceArea:-
			try
			{
                // Any exception from drawing, such as a null paintBitmap, is swallowed and the
                // frame stays blank.
                e.Graphics.DrawImage(paintBitmap, AutoScrollPosition.X, AutoScrollPosition.Y);
			}
			catch
			{
			}
		}

		protected override void OnMouseMove(	MouseEventArgs e	)
		{
			// The hand cursor marks the y-axis as clickable, matching OnMouseDown.
			if( boundsYAxis.IsEmpty == false && boundsYAxis.Contains( e.X, e.Y ) )
			{
				this.Cursor = Cursors.Hand;
			}
			else
			{
				this.Cursor = Cursors.Default;
			}
		}

		protected override void OnMouseDown(	MouseEventArgs e	)
		{
			if( e.Button == MouseButtons.Left )
			{
				if( boundsYAxis.IsEmpty == false )
				{
					if(	boundsYAxis.Contains( e.X, e.Y ) )
					{
						RaiseSBPropertyChangedEvent("LevelView.YAxisClicked");
					}
				}
			}
		}

		private void RaiseSBPropertyChangedEvent(	string property	)
		{
            // A nonzero SuspendEvents silently drops the notification.
            if (LineArrayApplication.SuspendEvents != 0) return;

			if( SBPropertyChangedEvent != null )
			{
				SBPropertyChangedEvent( property, this );
			}
		}

		// property acessors:-
		public AudienceArea MyAudienceArea
		{
			get	{	return myAudienceArea;	}
		}
	}
}
