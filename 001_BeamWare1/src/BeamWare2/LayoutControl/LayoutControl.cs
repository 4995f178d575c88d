/*
 * Shows a project's layout bitmap scaled to fit, with each placed array drawn at its PosInBitmap,
 * and a docked list of arrays below it. getTransform maps bitmap coordinates, with Y upwards, to
 * panel pixels. pixel2real inverts that mapping for mouse positions, and arrayAt hits icons in
 * reverse drawing order. Mouse down selects the matching list row and starts a drag or records the
 * right-click position; mouse move and drag-and-drop write PosInBitmap. Project events trigger a
 * redraw and add status icons to the list's image list. The docking arrangement and column widths
 * are saved to and loaded from a registry key.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Microsoft.Win32;
using Crownwood.Magic.Common;
using CALDATO;
using BeamWare2.Objects;

namespace BeamWare2.LayoutControl
{
	/// <summary>
	/// The Layout tab: the project's layout bitmap with an icon for every placed array (and its
	/// horizontal opening angle), and the docked list of arrays. Bitmap coordinates run with Y
	/// upwards, as in the printed layout (BW2RTFExporter). An array is placed or moved by dragging
	/// it (from the list or on the layout); a double click edits it; the right mouse button opens
	/// ContextMenuStripArrays for the array under the mouse, with the clicked position in the Tag of
	/// the menu's first item.
	/// </summary>
	public class LayoutControl : UserControl
	{
		/// <summary>
		/// Static, so it is shared by all instances. It holds the contents hidden by hideContents
		/// until showContents shows them again; null means none are pending.
		/// </summary>
		private static List<Crownwood.Magic.Docking.Content> dockingStatus = null;

		private FixedDockingManager dockingManager;
		private Crownwood.Magic.Docking.Content contentListOfArrays;
		private TransparentPanel panelDockingBasePanel = new TransparentPanel();
		private PictureBox panelLayout = new PictureBox();
		private ContextMenuStrip contextMenuStripArrays;
		private RHProject myProject = null;
		/// <summary>
		/// Set on a left mouse down over an icon and cleared on mouse up; while it is set, mouse
		/// moves reposition that array.
		/// </summary>
		private RHArray dragArray = null;

		public ListView ListViewArrays = new ListView();
		public MenuStrip menuStripView = new MenuStrip();
		private ToolStripMenuItem listOfArraysToolStripMenuItem = new ToolStripMenuItem("&List of Arrays");

		public LayoutControl()
		{
			panelLayout.Dock = DockStyle.Fill;
			panelLayout.BackColor = Color.White;
			// Needed for the panel to receive DragOver and DragDrop when rows are dragged from the
			// list.
			panelLayout.AllowDrop = true;
			panelLayout.Paint += new PaintEventHandler(panelLayout_Paint);
			panelLayout.Resize += delegate { panelLayout.Invalidate(); };
			panelLayout.MouseDown += new MouseEventHandler(panelLayout_MouseDown);
			panelLayout.MouseMove += new MouseEventHandler(panelLayout_MouseMove);
			panelLayout.MouseUp += delegate { dragArray = null; };
			// DoubleClick carries no coordinates, so the current screen mouse position is
			// converted to panel pixels.
			panelLayout.DoubleClick += delegate { editArray(arrayAt(panelLayout.PointToClient(Control.MousePosition))); };
			panelLayout.DragOver += delegate(object sender, DragEventArgs e) { e.Effect = e.Data.GetDataPresent(typeof(RHArray)) ? DragDropEffects.Move : DragDropEffects.None; };
			panelLayout.DragDrop += new DragEventHandler(panelLayout_DragDrop);

			string[] columns = { "Array", "Type", "Status", "Beams", "Pre-EQ", "X", "Y", "Z", "H", "V", "R", "Canvas", "Comment" };
			foreach (string column in columns)
			{
				// Headers longer than two characters get 80 pixels; the short ones (X, Y, Z, H, V,
				// R) get 40.
				ListViewArrays.Columns.Add(column, column.Length > 2 ? 80 : 40);
			}
			ListViewArrays.View = View.Details;
			ListViewArrays.FullRowSelect = true;
			ListViewArrays.HideSelection = false;
			ListViewArrays.MultiSelect = false;
			// The list starts with no images; addStatusImage adds one per distinct status key as
			// projects report changes.
			ListViewArrays.SmallImageList = new ImageList();
			ListViewArrays.SelectedIndexChanged += delegate { panelLayout.Invalidate(); };
			// Drags the row's Tag, which is the RHArray, the same type DragOver and DragDrop test
			// for.
			ListViewArrays.ItemDrag += delegate(object sender, ItemDragEventArgs e) { ListViewArrays.DoDragDrop(((ListViewItem)e.Item).Tag, DragDropEffects.Move); };
			ListViewArrays.DoubleClick += delegate { if (ListViewArrays.SelectedItems.Count > 0) editArray((RHArray)ListViewArrays.SelectedItems[0].Tag); };
			// Clears any layout position left by a right click on the panel, so a menu opened from
			// the list carries no position in Items[0].Tag.
			ListViewArrays.MouseDown += delegate { if (contextMenuStripArrays != null) contextMenuStripArrays.Items[0].Tag = null; };

			panelDockingBasePanel.Dock = DockStyle.Fill;
			panelDockingBasePanel.Controls.Add(panelLayout);
			Controls.Add(panelDockingBasePanel);

			ToolStripMenuItem viewToolStripMenuItem = new ToolStripMenuItem("&View");
			// Replace lets this View item take the place of the matching item when the strip is
			// merged into another menu; the strip itself stays hidden.
			viewToolStripMenuItem.MergeAction = MergeAction.Replace;
			viewToolStripMenuItem.DropDownOpening += delegate { listOfArraysToolStripMenuItem.Checked = contentListOfArrays.Visible; };
			listOfArraysToolStripMenuItem.Click += new EventHandler(listOfArraysToolStripMenuItem_Click);
			ToolStripMenuItem resetLayoutToolStripMenuItem = new ToolStripMenuItem("&Reset Layout");
			// This only sets the flag; saveLayoutToRegistry then deletes the stored layout instead
			// of writing it.
			resetLayoutToolStripMenuItem.Click += delegate { FormBeamWare2.ResetLayoutFlag = true; };
			viewToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { listOfArraysToolStripMenuItem, new ToolStripSeparator(), resetLayoutToolStripMenuItem });
			menuStripView.Items.Add(viewToolStripMenuItem);
			menuStripView.Visible = false;
			Controls.Add(menuStripView);

			dockingManager = new FixedDockingManager(panelDockingBasePanel, VisualStyle.IDE);
			// The layout picture is the inner control, which fills the space the docked contents
			// leave; the list is docked at the bottom at 300 by 150.
			dockingManager.InnerControl = panelLayout;
			dockingManager.ZoneMinMax = false;
			dockingManager.AutoResize = false;
			contentListOfArrays = new Crownwood.Magic.Docking.Content(dockingManager, ListViewArrays, "Arrays in Project");
			ListViewArrays.Dock = DockStyle.Fill;
			dockingManager.Contents.Add(contentListOfArrays);
			dockingManager.AddContentWithState(contentListOfArrays, Crownwood.Magic.Docking.State.DockBottom);
			contentListOfArrays.HideButton = false;
			dockingManager.ShowContent(contentListOfArrays);
			contentListOfArrays.DisplaySize = new Size(300, 150);
		}

		#region properties

		/// <summary>
		/// One menu serves both the layout panel and the list; Items[0].Tag tells the handlers
		/// whether a layout position was clicked.
		/// </summary>
		public ContextMenuStrip ContextMenuStripArrays
		{
			get { return contextMenuStripArrays; }
			set
			{
				contextMenuStripArrays = value;
				panelLayout.ContextMenuStrip = value;
				ListViewArrays.ContextMenuStrip = value;
			}
		}

		public RHProject Project
		{
			get { return myProject; }
			set
			{
				// Unsubscribing from the old project keeps its events from redrawing this control
				// after a switch.
				if (myProject != null)
				{
					myProject.SBPropertyChangedEvent -= new SBPropertyChangedEventHandler(OnProjectChanged);
					myProject.ProjectNetworkViewChanged -= new SBSinglePropertyChangedEventHandler(OnProjectNetworkViewChanged);
				}
				myProject = value;
				if (myProject != null)
				{
					myProject.SBPropertyChangedEvent += new SBPropertyChangedEventHandler(OnProjectChanged);
					myProject.ProjectNetworkViewChanged += new SBSinglePropertyChangedEventHandler(OnProjectNetworkViewChanged);
				}
				// Runs once for the new project, or for null, so the status icons exist and the
				// panel redraws at once.
				OnProjectNetworkViewChanged(this);
			}
		}

		#endregion

		#region project events

		private void OnProjectChanged(string property, object sender)
		{
			// Any project property change is handled like a network view change: icons are added
			// and the panel is redrawn.
			OnProjectNetworkViewChanged(sender);
		}

		/// <summary>
		/// Redraws the layout and makes the status icon of every array's list row (RHArray.MyImageKey)
		/// available.
		/// </summary>
		private void OnProjectNetworkViewChanged(object sender)
		{
			if (myProject != null)
			{
				for (int i = 0; i < myProject.ArrayCount; i++)
				{
					addStatusImage(myProject.getArray(i).MyImageKey);
				}
			}
			panelLayout.Invalidate();
		}

		/// <summary>
		/// The key ends with one letter per column, the top one first: S synchronized, O online but
		/// outdated, N offline or unassigned. The icon shows them as coloured slots.
		/// </summary>
		private void addStatusImage(string key)
		{
			// Keys already present are skipped, so each distinct status is drawn only once.
			if (ListViewArrays.SmallImageList.Images.ContainsKey(key))
			{
				return;
			}
			// The slot letters follow the last '_'; with no '_', LastIndexOf gives -1 and the
			// whole key is used. For example, key "a_SON" gives slots "SON".
			string slots = key.Substring(key.LastIndexOf('_') + 1);
			Bitmap image = new Bitmap(16, 16);
			using (Graphics g = Graphics.FromImage(image))
			{
				// For three slots, height is 14 / 3 = 4, so slots are drawn at y 1, 5 and 9, each
				// 3 pixels high. With no slots, nothing is drawn and the icon stays blank.
				int height = slots.Length > 0 ? 14 / slots.Length : 14;
				for (int i = 0; i < slots.Length; i++)
				{
					Color color = slots[i] == 'S' ? RHProject.ColorSynchonized : slots[i] == 'O' ? RHProject.ColorOutdated : RHProject.ColorOffline;
					using (Brush brush = new SolidBrush(color))
					{
						g.FillRectangle(brush, 4, 1 + i * height, 8, height - 1);
					}
					g.DrawRectangle(Pens.Black, 4, 1 + i * height, 8, height - 1);
				}
			}
			ListViewArrays.SmallImageList.Images.Add(key, image);
		}

		#endregion

		#region drawing and coordinates

		/// <summary>
		/// Maps bitmap coordinates (Y upwards) to the largest centred rectangle of the bitmap's
		/// proportions in the panel.
		/// </summary>
		private Matrix getTransform()
		{
			RectangleF bounds = myProject.LayoutBitmapBounds;
			// For bounds of 200 by 100 in a 400 by 400 panel, scale = min(2, 4) = 2, so the image
			// is 400 by 200, left 0, top 100.
			float scale = Math.Min(panelLayout.ClientSize.Width / bounds.Width, panelLayout.ClientSize.Height / bounds.Height);
			float width = bounds.Width * scale;
			float height = bounds.Height * scale;
			float left = 0.5f * (panelLayout.ClientSize.Width - width);
			float top = 0.5f * (panelLayout.ClientSize.Height - height);
			// The Matrix maps the bounds' top-left, top-right and bottom-left corners to these
			// three points, so the smallest bitmap Y lands at the bottom of the image and Y grows
			// upwards.
			return new Matrix(bounds, new PointF[] { new PointF(left, top + height), new PointF(left + width, top + height), new PointF(left, top) });
		}

		private PointF pixel2real(Point pixel)
		{
			// Inverting the forward mapping turns panel pixels into bitmap coordinates. The matrix
			// is built fresh on each call, so it follows the current panel size.
			Matrix matrix = getTransform();
			matrix.Invert();
			PointF[] points = { pixel };
			matrix.TransformPoints(points);
			return points[0];
		}

		private bool isPlaced(RHArray array)
		{
			// Arrays outside the bitmap bounds, such as ones never dragged onto the layout, are
			// neither drawn nor hit.
			return myProject.LayoutBitmapBounds.Contains(array.PosInBitmap);
		}

		private void panelLayout_Paint(object sender, PaintEventArgs e)
		{
			// Nothing is drawn without a bitmap or with empty bounds, which also keeps
			// getTransform from dividing by a zero width or height.
			if (myProject == null || myProject.LayoutBitmap == null || myProject.LayoutBitmapBounds.Width <= 0 || myProject.LayoutBitmapBounds.Height <= 0)
			{
				return;
			}
			Graphics g = e.Graphics;
			g.SmoothingMode = SmoothingMode.HighQuality;
			Matrix transform = getTransform();
			// The bounds' left-bottom and right-top corners map to the pixel top-left and
			// bottom-right of the image rectangle.
			PointF[] corners = { new PointF(myProject.LayoutBitmapBounds.Left, myProject.LayoutBitmapBounds.Bottom), new PointF(myProject.LayoutBitmapBounds.Right, myProject.LayoutBitmapBounds.Top) };
			transform.TransformPoints(corners);
			g.DrawImage(myProject.LayoutBitmap, RectangleF.FromLTRB(corners[0].X, corners[0].Y, corners[1].X, corners[1].Y));
			// A missing setting counts as 1, so the opening angle is shown by default.
			bool showOpeningAngle = 1 == Program.Settings.getValue("ShowHorizontalOpeningAngle", 1);
			for (int i = 0; i < myProject.ArrayCount; i++)
			{
				RHArray array = myProject.getArray(i);
				if (!isPlaced(array))
				{
					continue;
				}
				Point p = BW2RTFExporter.real2pixel(transform, array.PosInBitmap);
				if (showOpeningAngle)
				{
					// FocusPointInBitmap is relative to the array, so it is added to PosInBitmap
					// before transforming.
					Point focus = BW2RTFExporter.real2pixel(transform, new PointF(array.PosInBitmap.X + array.FocusPointInBitmap.X, array.PosInBitmap.Y + array.FocusPointInBitmap.Y));
					int radius = (int)Math.Sqrt((focus.X - p.X) * (focus.X - p.X) + (focus.Y - p.Y) * (focus.Y - p.Y));
					if (radius > 0)
					{
						// The angle is taken in pixel coordinates, with Y downwards, as FillPie
						// expects. A focus straight to the right gives aim 0, so an OpeningAngle
						// of 60 fills from -30 to +30 degrees.
						float aim = (float)(Math.Atan2(focus.Y - p.Y, focus.X - p.X) * 180 / Math.PI);
						using (Brush brush = new SolidBrush(Color.FromArgb(64, Color.Red)))
						{
							g.FillPie(brush, p.X - radius, p.Y - radius, 2 * radius, 2 * radius, aim - 0.5f * array.OpeningAngle, array.OpeningAngle);
						}
					}
				}
				Bitmap icon = array.LayoutIcon;
				if (icon != null)
				{
					// The icon is centred on the array's position, and the description is drawn 2
					// pixels to its right, vertically centred.
					g.DrawImageUnscaled(icon, p.X - icon.Width / 2, p.Y - icon.Height / 2);
					g.DrawString(array.Description, Font, Brushes.Black, p.X + icon.Width / 2 + 2, p.Y - Font.Height / 2);
				}
			}
		}

		/// <summary>
		/// The placed array whose icon is under the pixel, or null.
		/// </summary>
		private RHArray arrayAt(Point pixel)
		{
			if (myProject == null)
			{
				return null;
			}
			Matrix transform = getTransform();
			// The search runs backwards, so where icons overlap, the one drawn last, on top, is
			// found first.
			for (int i = myProject.ArrayCount - 1; i >= 0; i--)
			{
				RHArray array = myProject.getArray(i);
				Bitmap icon = array.LayoutIcon;
				if (isPlaced(array) && icon != null)
				{
					Point p = BW2RTFExporter.real2pixel(transform, array.PosInBitmap);
					// The hit area is the icon's box widened by 2 pixels on each side.
					if (Math.Abs(pixel.X - p.X) <= icon.Width / 2 + 2 && Math.Abs(pixel.Y - p.Y) <= icon.Height / 2 + 2)
					{
						return array;
					}
				}
			}
			return null;
		}

		#endregion

		#region mouse

		private void panelLayout_MouseDown(object sender, MouseEventArgs e)
		{
			if (myProject == null)
			{
				return;
			}
			RHArray array = arrayAt(e.Location);
			// The list selection follows the click; a click on empty layout leaves no row
			// selected.
			ListViewArrays.SelectedItems.Clear();
			if (array != null)
			{
				array.ListOfArrayItem.Selected = true;
			}
			if (e.Button == MouseButtons.Left)
			{
				dragArray = array;
			}
			else if (e.Button == MouseButtons.Right && contextMenuStripArrays != null)
			{
				// The clicked bitmap position is stored for the menu's handlers; the list's
				// MouseDown clears it again.
				contextMenuStripArrays.Items[0].Tag = pixel2real(e.Location);
			}
			panelLayout.Invalidate();
		}

		private void panelLayout_MouseMove(object sender, MouseEventArgs e)
		{
			if (dragArray != null && e.Button == MouseButtons.Left)
			{
				PointF position = pixel2real(e.Location);
				// Positions outside the bitmap are ignored, so a dragged array stays at its last
				// position inside the bounds.
				if (myProject.LayoutBitmapBounds.Contains(position))
				{
					dragArray.PosInBitmap = position;
					panelLayout.Invalidate();
				}
			}
		}

		private void panelLayout_DragDrop(object sender, DragEventArgs e)
		{
			RHArray array = e.Data.GetData(typeof(RHArray)) as RHArray;
			// DragEventArgs gives screen coordinates, so they are converted to panel pixels before
			// the inverse transform.
			PointF position = pixel2real(panelLayout.PointToClient(new Point(e.X, e.Y)));
			if (array != null && myProject.LayoutBitmapBounds.Contains(position))
			{
				array.PosInBitmap = position;
				panelLayout.Invalidate();
			}
		}

		private void editArray(RHArray array)
		{
			// Nothing happens for a double click on empty space or when no main window is
			// registered.
			if (array != null && FormBeamWare2.MAIN != null)
			{
				FormBeamWare2.MAIN.editArray(array);
			}
		}

		#endregion

		#region view, docking layout

		private void listOfArraysToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (contentListOfArrays.Visible)
			{
				dockingManager.HideContent(contentListOfArrays);
			}
			else
			{
				dockingManager.ShowContent(contentListOfArrays);
			}
		}

		/// <summary>
		/// Hides the contents that are not docked and keeps them for showContents.
		/// </summary>
		public void hideContents()
		{
			// Only acts when nothing is pending, so a second call keeps the first list. When every
			// content is docked, the list is reset to null, and showContents has nothing to do.
			if (dockingStatus == null)
			{
				dockingStatus = new List<Crownwood.Magic.Docking.Content>();
				foreach (Crownwood.Magic.Docking.Content content in dockingManager.Contents)
				{
					if (!content.Docked)
					{
						dockingStatus.Add(content);
					}
				}
				foreach (Crownwood.Magic.Docking.Content content in dockingStatus)
				{
					dockingManager.HideContent(content);
				}
				if (dockingStatus.Count == 0)
				{
					dockingStatus = null;
				}
			}
		}

		public void showContents()
		{
			if (dockingStatus != null)
			{
				foreach (Crownwood.Magic.Docking.Content content in dockingStatus)
				{
					dockingManager.ShowContent(content);
				}
				dockingStatus = null;
			}
		}

		/// <summary>
		/// Stores the docking and the widths of the list's columns; with a pending layout reset they
		/// are deleted instead.
		/// </summary>
		public void saveLayoutToRegistry(RegistryKey key)
		{
			if (FormBeamWare2.ResetLayoutFlag)
			{
				// The false argument makes deleting a missing value no error.
				key.DeleteValue("LayoutDocking", false);
				for (int i = 0; i < ListViewArrays.Columns.Count; i++)
				{
					key.DeleteValue("ListOfArrays.Column[" + i + "].Width", false);
				}
			}
			else
			{
				// Pending hidden contents are shown again before saving, so the stored
				// configuration includes them.
				showContents();
				key.SetValue("LayoutDocking", Convert.ToBase64String(dockingManager.SaveConfigToArray()));
				for (int i = 0; i < ListViewArrays.Columns.Count; i++)
				{
					// An int is stored as a DWORD value, which loadLayoutFromRegistry casts back
					// to int.
					key.SetValue("ListOfArrays.Column[" + i + "].Width", ListViewArrays.Columns[i].Width);
				}
			}
		}

		public void loadLayoutFromRegistry(RegistryKey key)
		{
			string docking = key.GetValue("LayoutDocking", "").ToString();
			if (docking.Length > 0)
			{
				try
				{
					// An unreadable or invalid stored configuration is ignored, and the current
					// docking stays.
					dockingManager.LoadConfigFromArray(Convert.FromBase64String(docking));
				}
				catch { }
			}
			for (int i = 0; i < ListViewArrays.Columns.Count; i++)
			{
				// A missing value falls back to the column's current width.
				ListViewArrays.Columns[i].Width = (int)key.GetValue("ListOfArrays.Column[" + i + "].Width", ListViewArrays.Columns[i].Width);
			}
		}

		#endregion
	}
}
