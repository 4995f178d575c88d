/*
 * Computes labelled grid lines for a rectangle and the largest label sizes. The constructor and
 * SetRect both run calcGridSize, which picks a step spacing, fills the x and y line positions,
 * sets the label decimal count and then calls calcFontSize. calcFontSize measures every label, so
 * it needs digits and the line lists to be current first.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.Windows.Forms;

namespace BeamWare1 {

  internal class Grid {

    private double gridsize;
    private List<float> x;
    private List<float> y;
    private System.Drawing.Font myFont;
    private System.Drawing.Size xLabel;
    private System.Drawing.Size yLabel;
    /// <summary>
    /// Target number of grid steps across the larger side. Changing it does nothing until the next
    /// SetRect.
    /// </summary>
    private int optimalCount = 15;
    private int digits = 0;

    internal Grid(System.Drawing.RectangleF aRect) {
      x = new List<float>();
      y = new List<float>();
      myFont = SBTools.SmallFont;
      xLabel = new Size(0,0);
      yLabel = new Size(0,0);
      calcGridSize(aRect);
    }

    internal void SetRect(System.Drawing.RectangleF aRect) {
      calcGridSize(aRect);
    }

    internal int OptimalCount {
      get { return optimalCount; }
      set { optimalCount = value; }
    }

    private void calcGridSize(System.Drawing.RectangleF aRect) {
      SBTools.ConvertLength(ref aRect);
      double[] step = {0.1, 0.2, 0.4, 0.5, 1};
      double size = Math.Max(aRect.Width, aRect.Height);
      // The cast truncates toward zero, so a size of 7.3 gives 10^0 = 1, and so does a size of
      // 0.5.
      double orderOfM = Math.Pow(10,(int)Math.Log10(size));
      // A step wins only if its step count is closer to optimalCount than optimalCount itself. If
      // none does, index 0 stays.
      double diff = optimalCount;
      int minRow = 0;

      // Example: a size of 7.3 gives step counts of 73, 36.5, 18.25, 14.6 and 7.3. The distance of
      // 0.4 is the smallest, so the 0.5 step is chosen.
      for(int i=0 ; i<step.Length ; i++)
        if(diff >(Math.Abs(size/(orderOfM*step[i]) -optimalCount))) {
          minRow = i;
          diff =(Math.Abs(size/(orderOfM*step[i]) -optimalCount));
        }

      gridsize = step[minRow] * orderOfM;
      x.Clear();
      y.Clear();

      // Ceiling and Floor keep only the lines that lie inside the rectangle.
      int xMin =(int)Math.Ceiling(aRect.X/gridsize);
      int xMax =(int)Math.Floor((aRect.X +aRect.Width)/gridsize);
      int yMin =(int)Math.Ceiling(aRect.Y/gridsize);
      int yMax =(int)Math.Floor((aRect.Y +aRect.Height)/gridsize);

      for(int i=xMin ; i<=xMax ; i++) {
        x.Add(SBTools.ConvertToMeter((float)(i*gridsize)));
      }
      for(int i=yMin ; i<=yMax ; i++) {
        y.Add(SBTools.ConvertToMeter((float)(i*gridsize)));
      }

      if(orderOfM >= 10)
        digits =0;
      else {
        // For 7.3, orderOfM = 1 gives 0 digits. The 0.5 step is below 0.9, so one more is added
        // and labels read like "1.5".
        digits =( int)Math.Abs(Math.Log10(orderOfM));
        if(step[minRow] <0.9)
          digits++;
      }
     
      calcFontSize();
    }

    private void calcFontSize() {
      // An off-screen bitmap supplies a Graphics object just for MeasureString.
      System.Drawing.Graphics g =System.Drawing.Graphics.FromImage(
      new System.Drawing.Bitmap(100,100));
      xLabel.Width =0;
      xLabel.Height =0;
      yLabel.Width =0;
      yLabel.Height =0;

      for(int j =0 ; j < x.Count ; j++) {
        SizeF fsize =g.MeasureString(getX(j), myFont);
        int height = (int)System.Math.Ceiling(fsize.Height);
        int width = (int)System.Math.Ceiling(fsize.Width);
        if(xLabel.Height < height)
          xLabel.Height = height;
        if(xLabel.Width < width)
          xLabel.Width = width;
      }
      for(int j =0 ; j < y.Count ; j++) {
        SizeF fsize =g.MeasureString(getY(j), myFont);
        int height = (int)System.Math.Ceiling(fsize.Height);
        int width = (int)System.Math.Ceiling(fsize.Width);
        if(yLabel.Height < height)
          yLabel.Height = height;
        if(yLabel.Width < width)
          yLabel.Width = width;
      }
      g.Dispose();
    }

    /// <summary>
    /// ToArray hands out copies, so callers cannot change the stored positions.
    /// </summary>
    internal float[] X { get { return x.ToArray();} }

    internal float[] Y { get { return y.ToArray();} }

    internal String getX(int index) {
      return String.Format("{0:F" +digits +"}", SBTools.ConvertLength(x[index]));
    }

    internal String getY(int index) {
      return String.Format("{0:F" +digits +"}", SBTools.ConvertLength(y[index]));
    }

    internal System.Drawing.Size MaxXLabelSize {
      get { return xLabel; }
    }

    internal System.Drawing.Size MaxYLabelSize {
      get { return yLabel; }
    }

    internal System.Drawing.Font Font {
      get { return myFont; }
      set {
        // Label sizes are measured again only when a different Font object is assigned.
        if(value != myFont) {
          myFont =value;
          calcFontSize();
        }
      }
    }
  }
}
