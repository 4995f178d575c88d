/*
 * Draws the project's arrays as vertical stacks of column bitmaps on a scrollable panel, with a
 * dockable list of network columns beside it. The user assigns columns to array slots by dragging
 * inside the panel, by dragging from the list, or through a context menu. One transform from
 * getTransform maps a fixed drawing space onto the panel, where each array is widthArray wide and
 * four heightColumn slots tall. Painting, hit testing, drag ghosts and slot centres all go through
 * that transform or its inverse, so they agree. Drag state lives in dragColumn, dragDelta and
 * dragPosition. Docking layout and list column widths are saved to and restored from the registry.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Microsoft.Win32;
using Crownwood.Magic.Common;
using CALDATO;
using BeamWare2.Objects;

namespace BeamWare2.NetworkControl {
	public class NetworkControl : UserControl {
		/// <summary>
		/// Holds the contents that hideContents found not docked and hid; null means nothing is
		/// parked. Being static, it is shared by every NetworkControl instance.
		/// </summary>
		private static List<Crownwood.Magic.Docking.Content> dockingStatus = null;

		/// <summary>
		/// Hosts ListViewColumns as a dockable content around panelNetworkContainer, which holds
		/// the drawing panel.
		/// </summary>
		private FixedDockingManager _networkDockingManager;
		private Crownwood.Magic.Docking.Content contentListOfColumns;

		private RHProject myProject = null;
		/// <summary>
		/// Normal, marked (selected in the list) and off (empty slot) images for the two column
		/// types; RHColumn.SelectBitmapForType picks between the IC8 and IC16 variant.
		/// </summary>
		private Bitmap bitmapIC8;
		private Bitmap bitmapIC8Marked;
		private Bitmap bitmapIC8Off;
		private Bitmap bitmapIC16;
		private Bitmap bitmapIC16Off;
		private Bitmap bitmapIC16Marked;

		/// <summary>
		/// Drawing-space units: each array strip is widthArray wide, one slot is heightColumn tall
		/// and the whole drawing is 4 * heightColumn tall. xOffsetImage insets bitmaps inside a
		/// strip and also bounds the horizontal hit test.
		/// </summary>
		int widthArray = 60;
		int heightColumn = 113;
		int xOffsetImage = 15;

		/// <summary>
		/// A non-null dragColumn means a drag is in progress. dragDelta is the mouse's panel-pixel
		/// offset from the grabbed column's centre. dragPosition is the mouse in drawing space.
		/// </summary>
		RHColumn dragColumn = null;
		Point dragDelta = Point.Empty;
		Point dragPosition = Point.Empty;
		private IContainer components = null;
		private TransparentPanel panelNetwork;
		private ImageList imageListColumnStatus;
		private ColumnHeader columnHeaderColumnID;
		private ColumnHeader columnHeaderPosInArray;
		private ColumnHeader columnHeaderHWID;
		private ContextMenuStrip contextMenuStripColumn;
		private ToolStripMenuItem assignToArrayToolStripMenuItem;
		private ToolStripMenuItem array1ToolStripMenuItem;
		private ToolStripSeparator toolStripMenuItem1;
		private ToolStripMenuItem unassignToolStripMenuItem;
		private ToolStripMenuItem position4ToolStripMenuItem;
		private ToolStripMenuItem position3ToolStripMenuItem;
		private ToolStripMenuItem position2AvailableToolStripMenuItem;
		private ToolStripMenuItem position1AvailableToolStripMenuItem;
		private ToolStripSeparator toolStripMenuItem2;
		private ToolStripMenuItem testToneToolStripMenuItem;
		private ToolStripSeparator toolStripMenuItem3;
		private ToolStripMenuItem initializeColumnToolStripMenuItem;
		private ToolStripMenuItem removeToolStripMenuItem;
		private ToolStripMenuItem viewToolStripMenuItem;
		private ToolStripMenuItem listOfColumnsToolStripMenuItem;
		private ColumnHeader columnHeaderStatus;
		public MenuStrip menuStripView;
		public ColumnListView ListViewColumns;
		private ColumnHeader columnHeaderType;
		private ToolStripSeparator toolStripMenuItem4;
		private ToolStripMenuItem resetLayoutToolStripMenuItem;
		private Label labelHint;
		private Panel panelNetworkContainer;
		private TransparentPanel panelDockingBasePanel;
		private ColumnHeader columnHeaderPort;

		public NetworkControl() {
			bitmapIC8 = Properties.Resources.Column_normal;
			bitmapIC8Marked = Properties.Resources.Column_marked;
			bitmapIC8Off = Properties.Resources.Column_off2;
			bitmapIC16 =  Properties.Resources.Column16_normal;
			bitmapIC16Marked = Properties.Resources.Column16_marked;
			bitmapIC16Off = Properties.Resources.Column16_off2;

			InitializeComponent();
			// The designer's sample rows and groups give way to the project's columns.
			ListViewColumns.Items.Clear();
			// Clears the designer's groups as well, so only the groups the project adds later
			// remain.
			ListViewColumns.Groups.Clear();

			// The base panel is the docking host and the network container is the inner control,
			// so the list docks to the right of the drawing.
			_networkDockingManager = new FixedDockingManager(panelDockingBasePanel, VisualStyle.IDE);
			_networkDockingManager.InnerControl = panelNetworkContainer;
			_networkDockingManager.ZoneMinMax = false;
			_networkDockingManager.AutoResize = false;

			contentListOfColumns = new Crownwood.Magic.Docking.Content(_networkDockingManager,
				ListViewColumns, "Columns in Network");
			ListViewColumns.Dock = DockStyle.Fill;
			_networkDockingManager.Contents.Add(contentListOfColumns);
			Crownwood.Magic.Docking.WindowContent listOfColumnsWC =
				_networkDockingManager.AddContentWithState(contentListOfColumns,
					Crownwood.Magic.Docking.State.DockRight);
			contentListOfColumns.HideButton = false;
			_networkDockingManager.ShowContent(contentListOfColumns);
			// Sizes are set after the content is shown; all three states use the same 350 by 300
			// size.
			contentListOfColumns.DisplaySize = new Size(350, 300);
			contentListOfColumns.FloatingSize = new Size(350, 300);
			contentListOfColumns.AutoHideSize = new Size(350, 300);

			// Rebuilds the image list so that indices 0 to 3 are offline, outdated, synchronized
			// and not initialized, in that order. A list item's image index refers to this order.
			imageListColumnStatus.Images.Clear();
			Color[] colors = new Color[] { RHProject.ColorOffline, RHProject.ColorOutdated, RHProject.ColorSynchonized, RHProject.ColorNotInitialized };
			foreach (Color color in colors) {
				// Each icon is a 16 by 16 square in the status colour, with a one-pixel black
				// outline inset by one pixel.
				Bitmap myBitmap = new Bitmap(16, 16);
				Graphics g = Graphics.FromImage(myBitmap);
				g.FillRectangle(Brushes.Transparent, 0, 0, 16, 16);
				g.FillRectangle(new SolidBrush(color), 1, 1, 14, 14);
				g.DrawLine(Pens.Black, 1, 1, 14, 1);
				g.DrawLine(Pens.Black, 14, 1, 14, 14);
				g.DrawLine(Pens.Black, 1, 1, 1, 14);
				g.DrawLine(Pens.Black, 1, 14, 14, 14);
				imageListColumnStatus.Images.Add(myBitmap);
			}
		}

		/// <summary>
		/// When the reset flag is set, the stored values are deleted instead of written, so the
		/// next load keeps the built-in defaults. Any exception during deleting stops the remaining
		/// deletes without a report.
		/// </summary>
		public void saveLayoutToRegistry(RegistryKey key) {
			if (FormBeamWare2.ResetLayoutFlag) {
				try {
					key.DeleteValue("NetworkDocking");
					for (int i = 0; i < ListViewColumns.Columns.Count; i++) {
						key.DeleteValue("ListOfColumns.Column[" + i + "].Width");
					}
				} catch { }
			} else {
				// Hidden contents are shown again before saving, so the saved configuration
				// records them as visible.
				showContents();
				byte[] dockingArrayNetwork = _networkDockingManager.SaveConfigToArray();

				// The binary docking configuration is stored as a Base64 string value.
				string dockingStringNetwork = Convert.ToBase64String(dockingArrayNetwork);
				key.SetValue("NetworkDocking", dockingStringNetwork);
				for (int i = 0; i < ListViewColumns.Columns.Count; i++) {
					key.SetValue("ListOfColumns.Column[" + i + "].Width", ListViewColumns.Columns[i].Width);
				}
			}
		}

		public void loadLayoutFromRegistry(RegistryKey key) {
			// A missing value yields an empty string, which skips the docking load. Bad Base64 or
			// a config the manager rejects is ignored by the catch.
			string dockingStringNetwork = key.GetValue("NetworkDocking", "").ToString();

			if (dockingStringNetwork.Length > 0) {
				try {
					byte[] newDockingArrayNetwork = Convert.FromBase64String(dockingStringNetwork);
					_networkDockingManager.LoadConfigFromArray(newDockingArrayNetwork);
				} catch { }
			}

			// Each width falls back to the current width when no value is stored. The int cast
			// matches the DWORD that SetValue wrote for an int.
			for (int i = 0; i < ListViewColumns.Columns.Count; i++) {
				ListViewColumns.Columns[i].Width =
					(int) key.GetValue("ListOfColumns.Column[" + i + "].Width",
						ListViewColumns.Columns[i].Width);
			}
		}

		public void hideContents() {
			// Records only on the first call, so a second call while contents are parked changes
			// nothing. If no content is undocked, the list goes back to null and showContents has
			// nothing to do.
			if (dockingStatus == null) {
				dockingStatus = new List<Crownwood.Magic.Docking.Content>();
				for (int i = 0; i < _networkDockingManager.Contents.Count; i++) {
					if (!_networkDockingManager.Contents[i].Docked) {
						dockingStatus.Add(_networkDockingManager.Contents[i]);
						_networkDockingManager.HideContent(_networkDockingManager.Contents[i]);
					}
				}
				if (dockingStatus.Count == 0)
					dockingStatus = null;
			}
		}

		public void showContents() {
			// Shows each parked content again and clears the list, so the next hideContents
			// records afresh.
			if (dockingStatus != null) {
				for (int i = 0; i < dockingStatus.Count; i++) {
					_networkDockingManager.ShowContent(dockingStatus[i]);
				}
				dockingStatus = null;
			}
		}




		public RHProject Project {
			get { return myProject; }
			set {
				// Assigning the same project again does nothing, so the change handler is never
				// subscribed twice.
				if (myProject != value) {
					if (myProject != null) {
						myProject.ProjectNetworkViewChanged -= new SBSinglePropertyChangedEventHandler(OnProjectNetworkViewChanged);
					}
					myProject = value;
					myProject.ProjectNetworkViewChanged += new SBSinglePropertyChangedEventHandler(OnProjectNetworkViewChanged);
				}
			}
		}

		/// <summary>
		/// A network view change in the project repaints both the list and the drawing.
		/// </summary>
		public void OnProjectNetworkViewChanged(object sender) {
			ListViewColumns.Invalidate();
			panelNetwork.Invalidate();
		}


		/// <summary>
		/// Expects the graphics to be already translated to this array's strip. The label is drawn
		/// rotated from the bottom edge upward. Slots are then stacked from the bottom, one
		/// heightColumn for IC8 and two otherwise. For IC8 with heightColumn 113, slot images land
		/// at y 339, 226, 113 and 0.
		/// </summary>
		private void drawArray(Graphics g, int index) {
			if (myProject == null)
				return;

			int yText = 4 * heightColumn;
			RHArray myArray = myProject.getArray(index);
			// The container confines the rotation to the label, so the column bitmaps are drawn
			// unrotated.
			GraphicsContainer container = g.BeginContainer();
			g.SmoothingMode = SmoothingMode.HighQuality;
			g.TranslateTransform(0, yText);
			g.RotateTransform(270);
			if (myArray.ListOfArrayItem.Selected) {
				Font bold = new Font(Font, System.Drawing.FontStyle.Bold);
				g.DrawString(myArray.DescriptionWithType, bold, System.Drawing.Brushes.Black, 0, 0);
			} else {
				g.DrawString(myArray.DescriptionWithType, this.Font, System.Drawing.Brushes.Black, 0, 0);
			}
			g.EndContainer(container);
			RHColumn[] columns = myArray.getColumns();
			for (int posInArray = 0; posInArray < columns.Length; posInArray++) {
				Bitmap myBitmap;
				// An empty slot shows the off image. A column selected in the list shows the
				// marked image.
				if (columns[posInArray] == null) {
					myBitmap = RHColumn.SelectBitmapForType(myArray.ColumnType, bitmapIC8Off, bitmapIC16Off);
				} else if (columns[posInArray].ListOfColumnsItem.Selected) {
					myBitmap = RHColumn.SelectBitmapForType(myArray.ColumnType, bitmapIC8Marked, bitmapIC16Marked);
				} else {
					myBitmap = RHColumn.SelectBitmapForType(myArray.ColumnType, bitmapIC8, bitmapIC16);
				}
				// When no bitmap exists for the type, nothing is drawn and yText does not move up.
				if (myBitmap != null) {
					int bitmapOffset = myArray.ColumnType == RHColumnType.IC8 ? heightColumn : 2 * heightColumn;
					g.DrawImageUnscaled(myBitmap, xOffsetImage, yText - bitmapOffset);
					yText -= bitmapOffset;
				}
			}
		}

		/// <summary>
		/// Also sets AutoScrollMinSize to the drawing size plus a 20-pixel margin. The drawing is
		/// centred in the larger of the client area and that minimum, then shifted by
		/// AutoScrollPosition, which is negative when scrolled. For example, 3 arrays give 180 by
		/// 452; in a 691 by 498 client the offset is (255.5, 23).
		/// </summary>
		private Matrix getTransform() {
			int width = myProject.ArrayCount * widthArray;
			int height = 4 * heightColumn;

			panelNetwork.AutoScrollMinSize = new Size(width + 20, height + 20);

			Matrix matrix = new Matrix();

			int usedWidth = panelNetwork.ClientSize.Width;
			if (usedWidth < panelNetwork.AutoScrollMinSize.Width) {
				usedWidth = panelNetwork.AutoScrollMinSize.Width;
			}
			int usedHeight = panelNetwork.ClientSize.Height;
			if (usedHeight < panelNetwork.AutoScrollMinSize.Height) {
				usedHeight = panelNetwork.AutoScrollMinSize.Height;
			}

			matrix.Translate(0.5f * (usedWidth - width), 0.5f * (usedHeight - height));

			matrix.Translate(panelNetwork.AutoScrollPosition.X, panelNetwork.AutoScrollPosition.Y);

			return matrix;
		}

		/// <summary>
		/// Maps panel pixels back into drawing space for hit testing and drag positions.
		/// </summary>
		private Matrix getTransformInverted() {
			Matrix result = getTransform();
			result.Invert();
			return result;
		}

		/// <param name="x">in panelNetwork-relative coordinates</param>
		/// <param name="y">in panelNetwork-relative coordinates</param>
		/// <returns>array with entries: index of the array, position-in-array and index of column in project's ColumnList</returns>
		private int[] isMouseOverColumn(int x, int y) {
			if (myProject == null)
				return null;
			// The point is taken into drawing space, so the strip and slot arithmetic below needs
			// no knowledge of scrolling or centring.
			Matrix matrix = getTransformInverted();
			PointF[] points = new PointF[] { new PointF(x, y) };
			matrix.TransformPoints(points);

			if ((points[0].X < 0) || (points[0].X > myProject.ArrayCount * widthArray) ||
				(points[0].Y < 0) || (points[0].Y > heightColumn * 4)) {
				return null;
			}

			int arrayIndex = (int) Math.Floor(points[0].X / widthArray);
			RHArray myArray1 = myProject.getArray(arrayIndex);

			// The x within the strip must fall on the bitmap band, from xOffsetImage to
			// xOffsetImage plus the IC8 bitmap width, for both types.
			int posInArray = (int) (points[0].X - arrayIndex * widthArray);
			if ((posInArray < this.xOffsetImage) || (posInArray > this.xOffsetImage + this.bitmapIC8.Width)) {
				return null;
			}

			// Slots count 1 to 4 from the bottom. Y in [0, 113) gives 4, and Y in [339, 452) gives
			// 1.
			posInArray = 4 - (int) Math.Floor(points[0].Y / heightColumn);
			if (myArray1.ColumnType == RHColumnType.IC168) {
				// For IC168, each slot covers two heights. Values 1 and 2 map to 1 (ceil 0.498 and
				// ceil 0.995), and 3 and 4 map to 2. The divisor 2.01 keeps 2 from mapping to 1
				// exactly on a boundary.
				posInArray = (int) Math.Ceiling(posInArray / 2.01);
			}
			if ((posInArray < 1) || (posInArray > RHArray.getColumnCount(myArray1.ArrayType))) {
				return null;
			}

			// Finds the column that occupies the slot. An index of -1 marks a free slot, and
			// callers treat a free slot as a valid drop target.
			int indexInProject = -1;
			for (int i = 0; i < myProject.ColumnCount; i++) {
				RHColumn col = myProject.getColumn(i);
				if ((col.Array == myArray1) && (col.PosInArray == posInArray)) {
					indexInProject = i;
					break;
				}
			}
			return new int[] { arrayIndex, posInArray, indexInProject };
		}

		private void panelNetwork_Paint(object sender, PaintEventArgs e) {
			if (myProject == null)
				return;

			try {
				// hint label
				bool columnsAvailable = ListViewColumns.Items.Count > 0;
				if (!columnsAvailable) {
					labelHint.Text = "Scan the network for available columns. After this you can assign them to the arrays in this project.";
					labelHint.Visible = true;
				} else {
					if (myProject.ArrayCount == 0) {
						labelHint.Text = "Add arrays to your project. After this you can assign the available columns to these arrays.";
						labelHint.Visible = true;
					} else {
						bool columnsAssigned = false;
						// Scanning stops at the first array that has an occupied slot.
						for (int arrayIndex = 0; !columnsAssigned && (arrayIndex < myProject.ArrayCount); arrayIndex++) {
							RHColumn[] columns = myProject.getArray(arrayIndex).getColumns();
							for (int posInArray = 0; posInArray < columns.Length; posInArray++) {
								if (columns[posInArray] != null) {
									columnsAssigned = true;
									break;
								}
							}
						}
						if (columnsAssigned) {
							labelHint.Visible = false;
						} else {
							labelHint.Text = "Drag a column from the list of columns into the appropriate position of an array.";
							labelHint.Visible = true;
						}
					}
				}

				e.Graphics.SmoothingMode = SmoothingMode.HighQuality;

				e.Graphics.Transform = getTransform();
				// Each array is drawn at the current origin, and the origin then moves one strip
				// to the right.
				for (int arrayIndex = 0; arrayIndex < myProject.ArrayCount; arrayIndex++) {
					drawArray(e.Graphics, arrayIndex);
					e.Graphics.TranslateTransform(widthArray, 0);
				}

				if (dragColumn != null) {
					e.Graphics.Transform = getTransform();
					// Subtracting the panel-pixel dragDelta from the drawing-space dragPosition
					// works because the transform is a pure translation. The ghost therefore
					// starts exactly over the grabbed column, and for list drags it centres on the
					// mouse.
					e.Graphics.TranslateTransform(dragPosition.X - dragDelta.X, dragPosition.Y - dragDelta.Y);
					// draw image
					Bitmap myMarked = null;
					if (dragColumn.ColumnType == RHColumnType.IC8) {
						myMarked = bitmapIC8Marked;
					} else if (dragColumn.ColumnType == RHColumnType.IC168) {
						myMarked = bitmapIC16Marked;
					}
					e.Graphics.DrawImageUnscaled(myMarked, -myMarked.Width / 2, -myMarked.Height / 2);
				}
			} catch { }
		}

		private void listViewColumns_SelectedIndexChanged(object sender, EventArgs e) {
			panelNetwork.Invalidate();
		}

		private void panelNetwork_MouseMove(object sender, MouseEventArgs e) {
			if (dragColumn != null) {
				// With the column unassigned during the drag, its own slot counts as free and is
				// drawn as empty.
				dragColumn.Array = null; // for shameless visual effect :)
				setDragPosition(e.X, e.Y);
				int[] possibleDrop = isMouseOverColumn(e.X, e.Y);
				// The move cursor appears only over a free slot whose array has the same column
				// type as the dragged column.
				if ((possibleDrop != null) && (possibleDrop[2] < 0) && (myProject.getArray(possibleDrop[0]).ColumnType == dragColumn.ColumnType)) {
					panelNetwork.Cursor = FormBeamWare2.CursorDropEffectMove;
				} else {
					panelNetwork.Cursor = FormBeamWare2.CursorDropEffectNone;
				}
			} else {
				panelNetwork.Cursor = Cursors.Default;
			}
		}

		private void setDragPosition(int x, int y) {
			PointF[] positions = new PointF[] { new PointF(x, y) };
			Matrix matrix = getTransformInverted();
			matrix.TransformPoints(positions);
			// The panel repaints only when the integer drawing-space position actually changes.
			if ((dragPosition.X != (int) positions[0].X) || (dragPosition.Y != (int) positions[0].Y)) {
				dragPosition = new Point((int) positions[0].X, (int) positions[0].Y);
				panelNetwork.Invalidate();
			}
		}

		private void panelNetwork_MouseDown(object sender, MouseEventArgs e) {
			int[] dragCoords = isMouseOverColumn(e.X, e.Y);
			// A single left click clears the list selection. Over an occupied slot it starts a
			// drag and selects that column's list item, so its bitmap turns marked.
			if ((e.Button == MouseButtons.Left) && (e.Clicks == 1)) {
				this.ListViewColumns.SelectedItems.Clear();
				if ((dragCoords != null) && (dragCoords[2] >= 0)) {
					dragColumn = myProject.getColumn(dragCoords[2]);
					Point center = getColumnCenter(dragCoords[0], dragCoords[1]);
					dragDelta = new Point(e.X - center.X, e.Y - center.Y);
					setDragPosition(e.X, e.Y);
					myProject.getColumn(dragCoords[2]).ListOfColumnsItem.Selected = true;
				}
			}
		}

		private Point getColumnCenter(int arrayIndex, int posInArray) {
			// Mirrors drawArray's layout. An IC8 slot p starts at (4 - p) * heightColumn, and any
			// other type at (2 - p) * 2 * heightColumn. The half bitmap size is added, and the
			// result is mapped to panel pixels. If no bitmap exists for the type, the result is
			// Point.Empty.
			RHColumnType columnType = myProject.getArray(arrayIndex).ColumnType;
			Bitmap bmp = RHColumn.SelectBitmapForType(columnType, bitmapIC8, bitmapIC16);
			if (bmp != null) {
				int x = arrayIndex * widthArray + xOffsetImage + (int) (bmp.Width / 2);
				int y = 0;
				if (columnType == RHColumnType.IC8) {
					y = (4 - posInArray) * heightColumn + (int) (bmp.Height / 2);
				} else {
					y = (2 - posInArray) * 2 * heightColumn + (int) (bmp.Height / 2);
				}
				PointF[] points = new PointF[] { new PointF(x, y) };
				Matrix matrix = getTransform();
				matrix.TransformPoints(points);
				return new Point((int) Math.Round(points[0].X), (int) Math.Round(points[0].Y));
			} else {
				return Point.Empty;
			}
		}

		private void listViewColumns_ItemDrag(object sender, ItemDragEventArgs e) {
			// MultiSelect is off, so the first selected item is the dragged one; its Tag carries
			// the RHColumn as the drag data.
			DoDragDrop((RHColumn) this.ListViewColumns.SelectedItems[0].Tag, DragDropEffects.Move);
		}

		private void panelNetwork_DragEnter(object sender, DragEventArgs e) {
			// Every drag is accepted on entry; DragOver then narrows the effect per position.
			e.Effect = DragDropEffects.All;
		}

		private void panelNetwork_DragOver(object sender, DragEventArgs e) {
			// e.X and e.Y are screen coordinates and are converted to panel coordinates. The
			// column becomes dragColumn with a zero delta, so its ghost centres on the cursor. It
			// stays unassigned unless it is dropped on a free slot.
			RHColumn column = (RHColumn) e.Data.GetData(typeof(RHColumn));
			if (column != null) {
				Point pointInPanel = panelNetwork.PointToClient(new Point(e.X, e.Y));
				int[] possibleDrop = isMouseOverColumn(pointInPanel.X, pointInPanel.Y);
				if ((possibleDrop != null) && (possibleDrop[2] < 0) && (myProject.getArray(possibleDrop[0]).ColumnType == column.ColumnType)) {
					e.Effect = DragDropEffects.All;
				} else {
					e.Effect = DragDropEffects.None;
				}
				column.Array = null; // for shameless visual effect :)
				dragColumn = column;
				dragDelta = Point.Empty;
				setDragPosition(pointInPanel.X, pointInPanel.Y);
			}
		}

		private void panelNetwork_MouseUp(object sender, MouseEventArgs e) {
			if (dragColumn != null) {
				setDragPosition(e.X, e.Y);
				int[] possibleDrop = isMouseOverColumn(e.X, e.Y);
				// A drop counts only on a free slot of an array with the same column type. Drag
				// state is cleared in every case.
				if ((possibleDrop != null) && (possibleDrop[2] < 0)) {
					RHArray array = myProject.getArray(possibleDrop[0]);
					if (array.ColumnType == dragColumn.ColumnType) {
						dragColumn.Array = myProject.getArray(possibleDrop[0]);
						dragColumn.PosInArray = possibleDrop[1];
					}
				}
			}
			dragColumn = null;
			panelNetwork.Invalidate();
		}

		private void panelNetwork_DragDrop(object sender, DragEventArgs e) {
			Point pointInPanel = panelNetwork.PointToClient(new Point(e.X, e.Y));
			int[] possibleDrop = isMouseOverColumn(pointInPanel.X, pointInPanel.Y);
			// The column type is not checked here. The only type check is the effect that DragOver
			// sets.
			if ((possibleDrop != null) && (possibleDrop[2] < 0)) {
				dragColumn.Array = myProject.getArray(possibleDrop[0]);
				dragColumn.PosInArray = possibleDrop[1];
			}
			dragColumn = null;
			panelNetwork.Invalidate();
		}

		private void panelNetwork_DragLeave(object sender, EventArgs e) {
			// Removes the ghost; any unassignment made during DragOver stays in place.
			dragColumn = null;
			panelNetwork.Invalidate();
		}

		private void contextMenuStripColumn_Opening(object sender, CancelEventArgs e) {
			// The submenus are rebuilt on every opening from the single selected column. Tags keep
			// that column because the selection may change before a click.
			if (this.ListViewColumns.SelectedItems.Count == 1) {
				RHColumn column = (RHColumn) ListViewColumns.SelectedItems[0].Tag;

				initializeColumnToolStripMenuItem.Enabled = column.IsOnline && column.OnlineData.IsCompatible;
				// Shows "Re-Initialize" when the column is enabled and already has an Identifier
				// of zero or more.
				initializeColumnToolStripMenuItem.Text = (initializeColumnToolStripMenuItem.Enabled && (column.Identifier >= 0)) ?
					"Re-&Initialize Column" : "&Initialize Column";
				testToneToolStripMenuItem.Enabled = column.IsOnline;
				testToneToolStripMenuItem.Tag = column; // column may change later - but on event of menu-open this info is still valid
				assignToArrayToolStripMenuItem.Enabled = Project.ArrayCount > 0;
				assignToArrayToolStripMenuItem.Tag = column; // column may change later - but on event of menu-open this info is still valid
				// Removal is offered only for a column that is offline and not assigned to any
				// array.
				removeToolStripMenuItem.Enabled = !column.IsOnline && (column.Array == null);
				if (removeToolStripMenuItem.Enabled) {
					removeToolStripMenuItem.Tag = column; // column may change later - but on event of menu-open this info is still valid
				}

				assignToArrayToolStripMenuItem.DropDownItems.Clear();
				for (int i = 0; i < Project.ArrayCount; i++) {
					RHArray array = Project.getArray(i);
					ToolStripMenuItem item = new ToolStripMenuItem(array.DescriptionWithType);
					item.Name = array.ID.ToString();
					item.Enabled = column.ColumnType == array.ColumnType;
					RHColumn[] columnsInArray = array.getColumns();
					bool disableMenu = true;
					// Slots are listed from highest to lowest, so the menu reads top to bottom
					// like the drawing: Position 4, 3, 2, 1.
					for (int j = columnsInArray.Length - 1; j >= 0; j--) {
						string text = string.Format("Position &{0}", j + 1);
						text += (columnsInArray[j] == null) ? "" :
							" (ICID " + columnsInArray[j].IdentifierStr + ")";
						ToolStripMenuItem item2 = new ToolStripMenuItem(text);
						item2.Tag = new ArrayAndPosition(array, j + 1);
						// A free slot is clickable only when the column type matches. An occupied
						// slot is checked, disabled and shows the occupant's ICID. An array with
						// no free slot is disabled.
						if (columnsInArray[j] == null) {
							disableMenu = false;
							if (array.ColumnType == column.ColumnType) {
								item2.Click += new EventHandler(positionMenuItem_Click);
							} else {
								item2.Enabled = false;
							}
						} else {
							item2.Enabled = false;
							item2.Checked = true;
						}
						item.DropDownItems.Add(item2);
					}
					this.assignToArrayToolStripMenuItem.DropDownItems.Add(item);
					if (disableMenu) {
						item.Enabled = false;
					}
				}
				this.assignToArrayToolStripMenuItem.DropDownItems.Add(new ToolStripSeparator());
				ToolStripMenuItem unassignItem = new ToolStripMenuItem("&Unassign");
				if (column.Array != null) {
					unassignItem.Click += new EventHandler(unassignMenuItem_Click);
				} else {
					unassignItem.Enabled = false;
				}
				assignToArrayToolStripMenuItem.DropDownItems.Add(unassignItem);
			} else {
				assignToArrayToolStripMenuItem.Enabled = false;
				testToneToolStripMenuItem.Enabled = false;
				initializeColumnToolStripMenuItem.Enabled = false;
				removeToolStripMenuItem.Enabled = false;
			}
		}

		private void unassignMenuItem_Click(object sender, EventArgs e) {
			// The column comes from the Tag stored when the menu opened, not from the current
			// selection.
			RHColumn column = (RHColumn) this.assignToArrayToolStripMenuItem.Tag;
			column.Array = null;
		}

		private void positionMenuItem_Click(object sender, EventArgs e) {
			ToolStripMenuItem item = (ToolStripMenuItem) sender;
			ArrayAndPosition ap = (ArrayAndPosition) item.Tag;
			RHColumn column = (RHColumn) this.assignToArrayToolStripMenuItem.Tag;
			// Positions in the Tag are 1-based, as isMouseOverColumn returns them.
			column.SetArrayAndPosition(ap.array, ap.posInArray);
		}

		private void testToneToolStripMenuItem_Click(object sender, EventArgs e) {
			ToolStripMenuItem item = (ToolStripMenuItem) sender;
			RHColumn column = (RHColumn) item.Tag;
			FormTestTone testDialog = new FormTestTone();
			testDialog.TargetColumn = column.OnlineData;
			testDialog.ShowDialog(this);
		}

		private void removeToolStripMenuItem_Click(object sender, EventArgs e) {
			ToolStripMenuItem item = (ToolStripMenuItem) sender;
			RHColumn column = (RHColumn) item.Tag;
			// The conditions are checked again because the column may have come online or been
			// assigned since the menu opened.
			if (!column.IsOnline && (column.Array == null)) {
				if (MessageBox.Show(this,
					"Do you really want to remove the selected Column from project?\n(It will reappear if it is detected by Network-Scan)",
					FormBeamWare2.PROGRAMMNAMEVERSION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) ==
					DialogResult.Yes) {
					Project.removeColumn(column);
				}
			}
		}

		private void viewToolStripMenuItem_DropDownOpening(object sender, EventArgs e) {
			// The check mark follows the list's visibility each time the View menu opens.
			listOfColumnsToolStripMenuItem.Checked = contentListOfColumns.Visible;
		}

		private void listOfColumnsToolStripMenuItem_Click(object sender, EventArgs e) {
			if (contentListOfColumns.Visible) {
				this._networkDockingManager.HideContent(this.contentListOfColumns);
			} else {
				this._networkDockingManager.ShowContent(this.contentListOfColumns);
			}
		}

		private void initializeColumnToolStripMenuItem_Click(object sender, EventArgs e) {
			if (ListViewColumns.SelectedItems.Count > 0) {
				RHColumn column = (RHColumn) ListViewColumns.SelectedItems[0].Tag;
				// Any non-zero Identifier asks for confirmation first, and "No" aborts before the
				// initializer dialog opens.
				if (column.Identifier != 0) {
					if (MessageBox.Show(this,
						"A new ICID will be assigned to the selected column and\nyou will have to re-assign this column in all existing projects using it.\nA re-initialization is only useful, if you erroneously assigned\na wrong column-type before.\n\nDo you really want to re-initialize this column?",
						FormBeamWare2.PROGRAMMNAMEVERSION, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) ==
						DialogResult.No) {
						return;
					}
				}
				FormInitializer initDialog = new FormInitializer(column);
				initDialog.ShowDialog(this);
			}
		}

		private void resetLayoutToolStripMenuItem_Click(object sender, EventArgs e) {
			// Only sets the flag; saveLayoutToRegistry deletes the stored layout when it next
			// runs.
			FormBeamWare2.ResetLayoutFlag = true;
		}

		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Designer layout. The sample items, groups and three image keys set here are replaced by
		/// the constructor.
		/// </summary>
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(NetworkControl));
			System.Windows.Forms.ListViewGroup listViewGroup1 = new System.Windows.Forms.ListViewGroup("Unassigned Columns", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup2 = new System.Windows.Forms.ListViewGroup("Unassigned Columns", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup3 = new System.Windows.Forms.ListViewGroup("Unassigned Columns", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup4 = new System.Windows.Forms.ListViewGroup("Unassigned Columns", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup5 = new System.Windows.Forms.ListViewGroup("Unassigned Columns", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup6 = new System.Windows.Forms.ListViewGroup("Main Array (IC32)", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewGroup listViewGroup7 = new System.Windows.Forms.ListViewGroup("First Balcony (IC16)", System.Windows.Forms.HorizontalAlignment.Left);
			System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem(new string[] {
            "B4:23:48:16",
            "3",
            "online, up-to-date"}, 0);
			System.Windows.Forms.ListViewItem listViewItem2 = new System.Windows.Forms.ListViewItem(new string[] {
            "B4:23:40:23",
            "2",
            "online, outdated"}, 0);
			System.Windows.Forms.ListViewItem listViewItem3 = new System.Windows.Forms.ListViewItem(new string[] {
            "B4:23:43:43",
            "1",
            "online"}, 0);
			System.Windows.Forms.ListViewItem listViewItem4 = new System.Windows.Forms.ListViewItem(new string[] {
            "B4:23:42:01",
            "-",
            "online"}, 0);
			System.Windows.Forms.ListViewItem listViewItem5 = new System.Windows.Forms.ListViewItem(new string[] {
            "B4:23:40:40",
            "1",
            "offline"}, 1);
			this.imageListColumnStatus = new System.Windows.Forms.ImageList(this.components);
			this.contextMenuStripColumn = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.assignToArrayToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.array1ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.position4ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.position3ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.position2AvailableToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.position1AvailableToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
			this.unassignToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.removeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
			this.testToneToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripSeparator();
			this.initializeColumnToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.menuStripView = new System.Windows.Forms.MenuStrip();
			this.viewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.listOfColumnsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem4 = new System.Windows.Forms.ToolStripSeparator();
			this.resetLayoutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.panelDockingBasePanel = new CALDATO.TransparentPanel();
			this.panelNetworkContainer = new System.Windows.Forms.Panel();
			this.labelHint = new System.Windows.Forms.Label();
			this.ListViewColumns = new BeamWare2.NetworkControl.ColumnListView();
			this.columnHeaderColumnID = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderPosInArray = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderStatus = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderType = new System.Windows.Forms.ColumnHeader();
			this.columnHeaderHWID = new System.Windows.Forms.ColumnHeader();
			this.panelNetwork = new CALDATO.TransparentPanel();
			this.columnHeaderPort = new System.Windows.Forms.ColumnHeader();
			this.contextMenuStripColumn.SuspendLayout();
			this.menuStripView.SuspendLayout();
			this.panelDockingBasePanel.SuspendLayout();
			this.panelNetworkContainer.SuspendLayout();
			this.SuspendLayout();
			// 
			// imageListColumnStatus
			// 
			this.imageListColumnStatus.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListColumnStatus.ImageStream")));
			this.imageListColumnStatus.TransparentColor = System.Drawing.Color.Transparent;
			this.imageListColumnStatus.Images.SetKeyName(0, "green.gif");
			this.imageListColumnStatus.Images.SetKeyName(1, "rot.gif");
			this.imageListColumnStatus.Images.SetKeyName(2, "blue.gif");
			// 
			// contextMenuStripColumn
			// 
			this.contextMenuStripColumn.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.assignToArrayToolStripMenuItem,
            this.removeToolStripMenuItem,
            this.toolStripMenuItem2,
            this.testToneToolStripMenuItem,
            this.toolStripMenuItem3,
            this.initializeColumnToolStripMenuItem});
			this.contextMenuStripColumn.Name = "contextMenuStripColumn";
			this.contextMenuStripColumn.Size = new System.Drawing.Size(163, 104);
			this.contextMenuStripColumn.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripColumn_Opening);
			// 
			// assignToArrayToolStripMenuItem
			// 
			this.assignToArrayToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.array1ToolStripMenuItem,
            this.toolStripMenuItem1,
            this.unassignToolStripMenuItem});
			this.assignToArrayToolStripMenuItem.Name = "assignToArrayToolStripMenuItem";
			this.assignToArrayToolStripMenuItem.Size = new System.Drawing.Size(162, 22);
			this.assignToArrayToolStripMenuItem.Text = "&Assign to Array";
			// 
			// array1ToolStripMenuItem
			// 
			this.array1ToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.position4ToolStripMenuItem,
            this.position3ToolStripMenuItem,
            this.position2AvailableToolStripMenuItem,
            this.position1AvailableToolStripMenuItem});
			this.array1ToolStripMenuItem.Name = "array1ToolStripMenuItem";
			this.array1ToolStripMenuItem.Size = new System.Drawing.Size(128, 22);
			this.array1ToolStripMenuItem.Text = "Array 1";
			// 
			// position4ToolStripMenuItem
			// 
			this.position4ToolStripMenuItem.Name = "position4ToolStripMenuItem";
			this.position4ToolStripMenuItem.Size = new System.Drawing.Size(205, 22);
			this.position4ToolStripMenuItem.Text = "Position &4 = available";
			// 
			// position3ToolStripMenuItem
			// 
			this.position3ToolStripMenuItem.Name = "position3ToolStripMenuItem";
			this.position3ToolStripMenuItem.Size = new System.Drawing.Size(205, 22);
			this.position3ToolStripMenuItem.Text = "Position &3 = 12:34:56:78";
			// 
			// position2AvailableToolStripMenuItem
			// 
			this.position2AvailableToolStripMenuItem.Name = "position2AvailableToolStripMenuItem";
			this.position2AvailableToolStripMenuItem.Size = new System.Drawing.Size(205, 22);
			this.position2AvailableToolStripMenuItem.Text = "Position &2 = available";
			// 
			// position1AvailableToolStripMenuItem
			// 
			this.position1AvailableToolStripMenuItem.Name = "position1AvailableToolStripMenuItem";
			this.position1AvailableToolStripMenuItem.Size = new System.Drawing.Size(205, 22);
			this.position1AvailableToolStripMenuItem.Text = "Position &1 = available";
			// 
			// toolStripMenuItem1
			// 
			this.toolStripMenuItem1.Name = "toolStripMenuItem1";
			this.toolStripMenuItem1.Size = new System.Drawing.Size(125, 6);
			// 
			// unassignToolStripMenuItem
			// 
			this.unassignToolStripMenuItem.Name = "unassignToolStripMenuItem";
			this.unassignToolStripMenuItem.Size = new System.Drawing.Size(128, 22);
			this.unassignToolStripMenuItem.Text = "Unassign";
			// 
			// removeToolStripMenuItem
			// 
			this.removeToolStripMenuItem.Name = "removeToolStripMenuItem";
			this.removeToolStripMenuItem.Size = new System.Drawing.Size(162, 22);
			this.removeToolStripMenuItem.Text = "&Remove ...";
			this.removeToolStripMenuItem.Click += new System.EventHandler(this.removeToolStripMenuItem_Click);
			// 
			// toolStripMenuItem2
			// 
			this.toolStripMenuItem2.Name = "toolStripMenuItem2";
			this.toolStripMenuItem2.Size = new System.Drawing.Size(159, 6);
			// 
			// testToneToolStripMenuItem
			// 
			this.testToneToolStripMenuItem.Name = "testToneToolStripMenuItem";
			this.testToneToolStripMenuItem.Size = new System.Drawing.Size(162, 22);
			this.testToneToolStripMenuItem.Text = "&Test Tone";
			this.testToneToolStripMenuItem.Click += new System.EventHandler(this.testToneToolStripMenuItem_Click);
			// 
			// toolStripMenuItem3
			// 
			this.toolStripMenuItem3.Name = "toolStripMenuItem3";
			this.toolStripMenuItem3.Size = new System.Drawing.Size(159, 6);
			// 
			// initializeColumnToolStripMenuItem
			// 
			this.initializeColumnToolStripMenuItem.Name = "initializeColumnToolStripMenuItem";
			this.initializeColumnToolStripMenuItem.Size = new System.Drawing.Size(162, 22);
			this.initializeColumnToolStripMenuItem.Text = "&Initialize Column";
			this.initializeColumnToolStripMenuItem.Click += new System.EventHandler(this.initializeColumnToolStripMenuItem_Click);
			// 
			// menuStripView
			// 
			this.menuStripView.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.viewToolStripMenuItem});
			this.menuStripView.Location = new System.Drawing.Point(0, 0);
			this.menuStripView.Name = "menuStripView";
			this.menuStripView.Size = new System.Drawing.Size(691, 24);
			this.menuStripView.TabIndex = 2;
			this.menuStripView.Text = "menuStrip1";
			this.menuStripView.Visible = false;
			// 
			// viewToolStripMenuItem
			// 
			this.viewToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.listOfColumnsToolStripMenuItem,
            this.toolStripMenuItem4,
            this.resetLayoutToolStripMenuItem});
			this.viewToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace;
			this.viewToolStripMenuItem.Name = "viewToolStripMenuItem";
			this.viewToolStripMenuItem.Size = new System.Drawing.Size(41, 20);
			this.viewToolStripMenuItem.Text = "&View";
			this.viewToolStripMenuItem.DropDownOpening += new System.EventHandler(this.viewToolStripMenuItem_DropDownOpening);
			// 
			// listOfColumnsToolStripMenuItem
			// 
			this.listOfColumnsToolStripMenuItem.Name = "listOfColumnsToolStripMenuItem";
			this.listOfColumnsToolStripMenuItem.Size = new System.Drawing.Size(157, 22);
			this.listOfColumnsToolStripMenuItem.Text = "&List of Columns";
			this.listOfColumnsToolStripMenuItem.Click += new System.EventHandler(this.listOfColumnsToolStripMenuItem_Click);
			// 
			// toolStripMenuItem4
			// 
			this.toolStripMenuItem4.Name = "toolStripMenuItem4";
			this.toolStripMenuItem4.Size = new System.Drawing.Size(154, 6);
			// 
			// resetLayoutToolStripMenuItem
			// 
			this.resetLayoutToolStripMenuItem.Name = "resetLayoutToolStripMenuItem";
			this.resetLayoutToolStripMenuItem.Size = new System.Drawing.Size(157, 22);
			this.resetLayoutToolStripMenuItem.Text = "&Reset Layout";
			this.resetLayoutToolStripMenuItem.Click += new System.EventHandler(this.resetLayoutToolStripMenuItem_Click);
			// 
			// panelDockingBasePanel
			// 
			this.panelDockingBasePanel.Controls.Add(this.panelNetworkContainer);
			this.panelDockingBasePanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelDockingBasePanel.Location = new System.Drawing.Point(0, 0);
			this.panelDockingBasePanel.Name = "panelDockingBasePanel";
			this.panelDockingBasePanel.Size = new System.Drawing.Size(691, 498);
			this.panelDockingBasePanel.TabIndex = 15;
			// 
			// panelNetworkContainer
			// 
			this.panelNetworkContainer.Controls.Add(this.labelHint);
			this.panelNetworkContainer.Controls.Add(this.ListViewColumns);
			this.panelNetworkContainer.Controls.Add(this.panelNetwork);
			this.panelNetworkContainer.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelNetworkContainer.Location = new System.Drawing.Point(0, 0);
			this.panelNetworkContainer.Name = "panelNetworkContainer";
			this.panelNetworkContainer.Size = new System.Drawing.Size(691, 498);
			this.panelNetworkContainer.TabIndex = 14;
			// 
			// labelHint
			// 
			this.labelHint.BackColor = System.Drawing.SystemColors.Info;
			this.labelHint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.labelHint.Location = new System.Drawing.Point(18, 23);
			this.labelHint.Name = "labelHint";
			this.labelHint.Size = new System.Drawing.Size(125, 86);
			this.labelHint.TabIndex = 13;
			this.labelHint.Text = "labelHint";
			this.labelHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// ListViewColumns
			// 
			this.ListViewColumns.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeaderColumnID,
            this.columnHeaderPosInArray,
            this.columnHeaderStatus,
            this.columnHeaderType,
            this.columnHeaderHWID,
            this.columnHeaderPort});
			this.ListViewColumns.ContextMenuStrip = this.contextMenuStripColumn;
			this.ListViewColumns.FullRowSelect = true;
			listViewGroup1.Header = "Unassigned Columns";
			listViewGroup1.Name = null;
			listViewGroup2.Header = "Unassigned Columns";
			listViewGroup2.Name = null;
			listViewGroup3.Header = "Unassigned Columns";
			listViewGroup3.Name = null;
			listViewGroup4.Header = "Unassigned Columns";
			listViewGroup4.Name = null;
			listViewGroup5.Header = "Unassigned Columns";
			listViewGroup5.Name = null;
			listViewGroup6.Header = "Main Array (IC32)";
			listViewGroup6.Name = "GroupMainArray";
			listViewGroup7.Header = "First Balcony (IC16)";
			listViewGroup7.Name = "GroupFirstBalcony";
			this.ListViewColumns.Groups.AddRange(new System.Windows.Forms.ListViewGroup[] {
            listViewGroup1,
            listViewGroup2,
            listViewGroup3,
            listViewGroup4,
            listViewGroup5,
            listViewGroup6,
            listViewGroup7});
			this.ListViewColumns.HideSelection = false;
			listViewItem1.Group = listViewGroup6;
			listViewItem2.Group = listViewGroup6;
			listViewItem3.Group = listViewGroup6;
			listViewItem5.Group = listViewGroup7;
			this.ListViewColumns.Items.AddRange(new System.Windows.Forms.ListViewItem[] {
            listViewItem1,
            listViewItem2,
            listViewItem3,
            listViewItem4,
            listViewItem5});
			this.ListViewColumns.Location = new System.Drawing.Point(191, 42);
			this.ListViewColumns.MinimumSize = new System.Drawing.Size(200, 200);
			this.ListViewColumns.MultiSelect = false;
			this.ListViewColumns.Name = "ListViewColumns";
			this.ListViewColumns.Size = new System.Drawing.Size(294, 223);
			this.ListViewColumns.SmallImageList = this.imageListColumnStatus;
			this.ListViewColumns.TabIndex = 1;
			this.ListViewColumns.UseCompatibleStateImageBehavior = false;
			this.ListViewColumns.View = System.Windows.Forms.View.Details;
			this.ListViewColumns.SelectedIndexChanged += new System.EventHandler(this.listViewColumns_SelectedIndexChanged);
			this.ListViewColumns.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.listViewColumns_ItemDrag);
			// 
			// columnHeaderColumnID
			// 
			this.columnHeaderColumnID.Text = "Column-ID";
			this.columnHeaderColumnID.Width = 127;
			// 
			// columnHeaderPosInArray
			// 
			this.columnHeaderPosInArray.Text = "Pos.";
			this.columnHeaderPosInArray.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.columnHeaderPosInArray.Width = 34;
			// 
			// columnHeaderStatus
			// 
			this.columnHeaderStatus.Text = "Status";
			this.columnHeaderStatus.Width = 110;
			// 
			// columnHeaderType
			// 
			this.columnHeaderType.Text = "Type";
			// 
			// columnHeaderHWID
			// 
			this.columnHeaderHWID.Text = "HW-ID";
			this.columnHeaderHWID.Width = 50;
			// 
			// panelNetwork
			// 
			this.panelNetwork.AllowDrop = true;
			this.panelNetwork.AutoScroll = true;
			this.panelNetwork.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panelNetwork.ContextMenuStrip = this.contextMenuStripColumn;
			this.panelNetwork.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelNetwork.Location = new System.Drawing.Point(0, 0);
			this.panelNetwork.Name = "panelNetwork";
			this.panelNetwork.Size = new System.Drawing.Size(691, 498);
			this.panelNetwork.TabIndex = 0;
			this.panelNetwork.Paint += new System.Windows.Forms.PaintEventHandler(this.panelNetwork_Paint);
			this.panelNetwork.DragOver += new System.Windows.Forms.DragEventHandler(this.panelNetwork_DragOver);
			this.panelNetwork.MouseMove += new System.Windows.Forms.MouseEventHandler(this.panelNetwork_MouseMove);
			this.panelNetwork.DragDrop += new System.Windows.Forms.DragEventHandler(this.panelNetwork_DragDrop);
			this.panelNetwork.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panelNetwork_MouseDown);
			this.panelNetwork.Resize += new System.EventHandler(this.panelNetwork_Resized);
			this.panelNetwork.DragLeave += new System.EventHandler(this.panelNetwork_DragLeave);
			this.panelNetwork.MouseUp += new System.Windows.Forms.MouseEventHandler(this.panelNetwork_MouseUp);
			this.panelNetwork.DragEnter += new System.Windows.Forms.DragEventHandler(this.panelNetwork_DragEnter);
			// 
			// columnHeaderPort
			// 
			this.columnHeaderPort.Text = "Port";
			this.columnHeaderPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			// 
			// NetworkControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.panelDockingBasePanel);
			this.Controls.Add(this.menuStripView);
			this.Name = "NetworkControl";
			this.Size = new System.Drawing.Size(691, 498);
			this.contextMenuStripColumn.ResumeLayout(false);
			this.menuStripView.ResumeLayout(false);
			this.menuStripView.PerformLayout();
			this.panelDockingBasePanel.ResumeLayout(false);
			this.panelNetworkContainer.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		/// <summary>
		/// Centring depends on the client size, so a resize must trigger a repaint.
		/// </summary>
		private void panelNetwork_Resized(object sender, EventArgs e) {
			panelNetwork.Invalidate();
		}

		/// <summary>
		/// Tag of a position menu item: the target array and a 1-based slot number.
		/// </summary>
		public class ArrayAndPosition {
			public RHArray array;
			public int posInArray;

			public ArrayAndPosition(RHArray myArray, int myPosInArray) {
				array = myArray;
				posInArray = myPosInArray;
			}
		}
	}
}
