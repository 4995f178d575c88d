/*
 * Runs the main window: one RHProject shown through three tabs, a layout view, an embedded
 * line-array designer (lineArrayApplication1) and a network view, with menus, a toolbar and one
 * status label per communication port. The constructor builds the project, picks a layout bitmap,
 * wires the controls to it and restores stored layout. Designer edits stay in the designer until
 * applyBW1Data copies its property set into the matching RHArray, so saves, tab changes and
 * network writes call it first. Unsaved changes are found by comparing getProjectProperties with
 * project.SavedProjectData, which each load, save or clear resets.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;
using BeamWare2.Objects;
using Microsoft.Win32;
using System.Drawing;
using BeamWare1;
using JWC;
using BwBase;
using System.Runtime.InteropServices;
using CALDATO;
using SB.Externals;
using BeamWare2.Communication;
using BeamWare2.NetworkControl;

namespace BeamWare2
{
	public partial class FormBeamWare2 : Form
	{
		#region Version, Anwendungsname

		/// <summary>
		/// Backing field of ResetLayoutFlag; when it is true at closing, saveLayoutToRegistry
		/// deletes the stored window position, size and state instead of writing the current ones.
		/// </summary>
		private static bool resetLayoutFlag = false;

		#endregion

		#region static

		/// <summary>
		/// The main window, set when it is created; the layout view opens arrays through it.
		/// </summary>
		public static FormBeamWare2 MAIN = null;
		/// <summary>
		/// Bitmap picked by the constructor: the first default.* image in the Bitmaps folder beside
		/// the executable, or the built-in resource when there is none or it cannot be loaded.
		/// </summary>
		public static Bitmap DefaultBitmap = null;
		/// <summary>
		/// LoadLayoutBitmap hides the splash before it shows an error box, and FormBeamWare2_Shown
		/// fades it only if it is still visible.
		/// </summary>
		public static FormSplash splash = null; // set and clean in FormBeamWare2

		/// <summary>
		/// Both cursors are loaded from embedded resources on the first read of
		/// CursorDropEffectMove or CursorDropEffectNone, and the same instance is returned on every
		/// later read.
		/// </summary>
		private static Cursor cursorMouseEffectMove = null;
		private static Cursor cursorMouseEffectNone = null;

		///<value>The Cursor to signal the effect "Move" of a Drag&Drop procedure.</value>
		public static Cursor CursorDropEffectMove
		{
			get
			{
				if (cursorMouseEffectMove == null)
				{
					// The resource name is the prefix "BeamWare2.Images." plus the file name, so
					// renaming or moving the .cur file changes the name that must be passed here.
					cursorMouseEffectMove = new Cursor(Assembly.GetExecutingAssembly().GetManifestResourceStream("BeamWare2.Images." + "DropEffect_Move.cur"));
				}
				return cursorMouseEffectMove;
			}
		}

		///<value>The Cursor to signal the effect "None" of a Drag&Drop procedure.</value>
		public static Cursor CursorDropEffectNone
		{
			get
			{
				if (cursorMouseEffectNone == null)
				{
					cursorMouseEffectNone = new Cursor(Assembly.GetExecutingAssembly().GetManifestResourceStream("BeamWare2.Images." + "DropEffect_None.cur"));
				}
				return cursorMouseEffectNone;
			}
		}

		#endregion

		#region private Variables

		/// <summary>
		/// Maps each communication object to its status label, so connection events, whose sender
		/// is that object, can recolour the matching label; rebuilt from scratch by
		/// updateStatusLineFromRHPorts.
		/// </summary>
		private Dictionary<RHCommunicationBase, ToolStripStatusLabel> statusLabels;
		/// <summary>
		/// Created once in the constructor and never replaced; new, opened and network-restored
		/// projects reuse this object through Clear and loadProperties, so the controls wired to it
		/// at startup stay valid.
		/// </summary>
		private RHProject project = null;
		/// <summary>
		/// True only while an array created by "Design by Array Properties" is in the designer: the
		/// designer then lets the type change (IsFixedArrayType false) and applyBW1Data copies the
		/// type back from the fixing object. Leaving the tab, editing another array or adding a
		/// fixed-type array resets it.
		/// </summary>
		private bool isDesigningArray = false;
		/// <summary>
		/// Strips merged into menuStripMain, in merge order, so updateViewMenuMerging can take each
		/// one back before merging the strips of the newly selected tab.
		/// </summary>
		private List<ToolStrip> mergedMenuStrips = new List<ToolStrip>();

		#endregion

		#region Designer-Erzeugte Variable

		private System.Windows.Forms.MenuStrip menuStripMain;
		private System.Windows.Forms.ToolStripMenuItem fileToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem exitToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem projectToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addArrayToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem openProjectToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem saveProjectToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem saveProjectAsToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator2;
		private System.Windows.Forms.ToolStripMenuItem optionsToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator4;
		private System.Windows.Forms.ToolStripMenuItem importLayoutBitmapToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem viewToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem networkToolStripMenuItem;
		private System.Windows.Forms.StatusStrip statusStrip1;
		private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
		private System.Windows.Forms.ToolStripMenuItem indexToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator8;
		private System.Windows.Forms.ToolStripMenuItem aboutToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addIC8ToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addIC16ToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addIC24ToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addIC32ToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator5;
		private System.Windows.Forms.ToolStripMenuItem addIC168ToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem addIC3216ToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator6;
		private System.Windows.Forms.ToolStripMenuItem designByBW1ToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem readNetworkToolStripMenuItem;
		private System.Windows.Forms.ToolStripContainer toolStripContainer1;
		private System.Windows.Forms.ToolStrip toolStrip1;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
		private System.Windows.Forms.ToolStripButton toolStripButton5;
		private System.Windows.Forms.ToolStripButton toolStripButton6;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
		private System.Windows.Forms.TabControl tabControl1;
		private System.Windows.Forms.TabPage tabPageLayout;
		private System.Windows.Forms.Panel panelLayout;
		private BeamWare2.LayoutControl.LayoutControl layoutControl1;
		private System.Windows.Forms.TabPage tabPageBeamWare1;
		private System.Windows.Forms.TabPage tabPageNetwork;
		private System.Windows.Forms.ImageList imageListTabpages;
		private System.Windows.Forms.ToolStripLabel toolStripLabel1;
		private System.Windows.Forms.ToolStripMenuItem printToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator3;
		private System.Windows.Forms.ToolStripMenuItem updateAllArraysToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem layoutPresetsToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator7;
		private System.Windows.Forms.ToolStripMenuItem removeArrayToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem editArrayToolStripMenuItem;
		private BeamWare2.NetworkControl.NetworkControl networkControl1;
		private System.Windows.Forms.OpenFileDialog openFileDialogBitmap;
		private System.Windows.Forms.ToolStripSeparator listOfAvailableArraysToolStripMenuItem;
		private BeamWare1.LineArrayApplication lineArrayApplication1;
		private System.Windows.Forms.ToolStripSeparator listOfAvailableArraysOpensBeamwaretabToolStripMenuItem;
		private System.Windows.Forms.SaveFileDialog saveFileDialogProject;
		private System.Windows.Forms.OpenFileDialog openFileDialogProject;
		private System.Windows.Forms.ContextMenuStrip contextMenuStripLayoutControl;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_edit;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_remove;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddArray;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC8;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC16;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC24;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC32;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC168;
		private System.Windows.Forms.ToolStripMenuItem toolStripMenuItemLC_AddIC3216;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
		private System.Windows.Forms.ToolStripMenuItem designByBW1ToolStripContextMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItemIconPosition;
		private System.Windows.Forms.ToolStripSeparator toolStripMenuItem9;
		private System.Windows.Forms.ToolStripMenuItem testToneToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem emptyProjectToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator separator1;
        private System.Windows.Forms.ToolStrip toolBarToolStrip;
        private System.Windows.Forms.ToolStripButton toolStripButtonReadNetwork;
        private System.Windows.Forms.ToolStripButton toolStripButtonWriteNetwork;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
        private System.Windows.Forms.ToolStripSplitButton toolStripSplitButtonNewArray;
        private System.Windows.Forms.ToolStripMenuItem iC8ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem iC16ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem iC24ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem iC32ToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem11;
        private System.Windows.Forms.ToolStripMenuItem iC168ToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem iC3216ToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripMenuItem12;
        private System.Windows.Forms.ToolStripMenuItem designByArrayPropertiesToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator separator9;
        /// <summary>
        /// Recent-files list, created in the constructor after InitializeComponent because it
        /// attaches to the File menu items; saved to the registry when the window closes.
        /// </summary>
        private JWC.MruStripMenuInline mru = null;
        private ToolStripMenuItem mruMenuItemToolStripMenuItem;
        private ToolStripMenuItem prepareForCanvasToolStripMenuItem;
        private ToolStripButton toolStripButtonNewProject;
        private ToolStripButton toolStripButtonOpenProject;
        private ToolStripButton toolStripButtonSaveProject;
        private ToolStripSeparator separator11;
        private ToolStripMenuItem noBitmapsFoundToolStripMenuItem;
        private Panel panelNetwork;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripMenuItem iCLive8ToolStripMenuItem;
        private ToolStripMenuItem iCLive16ToolStripMenuItem;
        private ToolStripMenuItem addICLive8ToolStripMenuItem;
        private ToolStripMenuItem addICLive16ToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator8;
        private ToolStripMenuItem toolStripMenuItemLC_AddICLive8;
        private ToolStripMenuItem toolStripMenuItemLC_AddICLive16;
        private ToolStripSeparator toolStripSeparator9;

		/// <summary>
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		#endregion

		#region Konstruktoren, Destruktor

		/// <summary>
		/// The steps run in a fixed order: the splash is shown, the project is created with its
		/// event counter raised, the layout bitmap is set, the controls are built, and only then
		/// are they wired to the project, the change snapshot taken and the counter lowered. If
		/// InitializeComponent throws, EndApplication is set and all wiring, including the registry
		/// layout restore, is skipped.
		/// </summary>
		public FormBeamWare2()
		{
			//
			// Erforderlich für die Unterstützung des Windows Form-Designers
			//
            MAIN = this;
            FormState formState = new FormState(this, "Software\\ObveVan\\RH BeamWare II");

			splash = new FormSplash();
			splash.Show();
			// DoEvents processes pending window messages so the splash paints before the rest of
			// the constructor occupies the UI thread.
			Application.DoEvents();

			// The startup folder is stored as AppPath in a subkey that differs from the one
			// saveLayoutToRegistry uses; opening Software with write access lets CreateSubKey add
			// the missing levels.
			RegistryKey root = Registry.CurrentUser;
			root = root.OpenSubKey("Software", true);
			root = root.CreateSubKey("ObveVan");
			root = root.CreateSubKey("RH BeamWare");
			root.SetValue("AppPath", Application.StartupPath);
			root.Close();

			// The counter stays raised while the Array Properties tab is not shown (the window
			// starts on the Layout tab); tabControl1_Selecting lowers it when the tab is entered.
			LineArrayApplication.SuspendEvents++;
			project = new RHProject();
            // The project receives unit changes from SBTools; subscribing once here is enough
            // because the project object is never replaced.
            SBTools.UnitChangedEvent += project.OnNetworkChange;
			// The project's counter stays raised while the controls are created and wired; it is
			// lowered again only at the end of the successful path below.
			project.SuspendEvents++;
			project.SBPropertyChangedEvent += new SBPropertyChangedEventHandler(OnSBPropertyChanged);

			// default-Bitmap setzen
			string defBitmap = "";
			// Only files named default.* are listed, and the first with an image extension,
			// compared in lower case, wins. Example: default.txt and default.PNG give the PNG,
			// because ".txt" fails the check and ".png" passes.
			if (Directory.Exists(Application.StartupPath + "\\Bitmaps"))
			{
				DirectoryInfo dir = new DirectoryInfo(Application.StartupPath + "\\Bitmaps");
				FileInfo[] files = dir.GetFiles("default.*");
				for (int i = 0; i < files.Length; i++)
				{
					string ext = files[i].Extension.ToLower();
					if (ext == ".jpg" || ext == ".gif" || ext == ".bmp" || ext == ".jpeg" || ext == ".png")
					{
						defBitmap = files[i].FullName;
						break;
					}
				}
			}
			Bitmap bitmap = null;
			if (defBitmap.Length > 0)
			{
				bitmap = LoadLayoutBitmap(defBitmap);
			}
			// Null here means there was no default file, or LoadLayoutBitmap could not read it and
			// has already shown its error box; the built-in picture is used instead.
			if (bitmap == null)
			{
				bitmap = BeamWare2.Properties.Resources.standard_location;
			}
			DefaultBitmap = bitmap;
			// The source rectangle covers the whole image; an 800×600 picture gives (0, 0, 800,
			// 600).
			project.SetBitmap(bitmap, new RectangleF(0, 0, bitmap.Width, bitmap.Height));

			try
			{
				InitializeComponent();

				updateStatusLineFromRHPorts();
                // Called directly once so the help item's enabled state and its file-name Tag are
                // set before the menu is first opened.
                helpToolStripMenuItem_DropDownOpening(null, new EventArgs());
			}
			catch
			{
				LineArrayApplication.EndApplication = true;
			}

			if (!LineArrayApplication.EndApplication)
			{
				// Reached only when InitializeComponent succeeded, because the controls used below
				// exist only then.
				lineArrayApplication1.ShowOptions += new EventHandler(lineArrayApplication1_ShowOptions);
				lineArrayApplication1.CopySetupRequest += new CopySetupEventHandler(lineArrayApplication1_CopySetupRequest);
				// The designer's menus are merged into the main menu (updateViewMenuMerging).
				lineArrayApplication1.menuStripArray.Visible = false;
				this.mru = new MruStripMenuInline(this.fileToolStripMenuItem, this.mruMenuItemToolStripMenuItem, OnMruClicked, "Software\\ObveVan\\RH BeamWare II", true, 4);
				project.ListViewArrays = layoutControl1.ListViewArrays;
				project.ListViewColumns = networkControl1.ListViewColumns;
				layoutControl1.Project = project;
				updateFormTitle();
				updateViewMenuMerging();
				// The change snapshot is taken after all wiring and before the counter is lowered,
				// so a fresh project compares equal and closing at once asks no save question.
				project.SavedProjectData = getProjectProperties();
				networkControl1.Project = project;
				project.SuspendEvents--;

				// Layout is restored last, once every control that reads from the registry exists
				// and holds the project.
				loadLayoutFromRegistry();
			}
		}

		#endregion

		#region user actions (mostly internal)

		/// <summary>
		/// Offers the beam settings of another array of the same type as the designer's frame,
		/// leaving out the array being edited. Example: editing IC16 id 3 with arrays IC16 id 1,
		/// IC16 id 3 and IC8 id 2 lists only id 1; with no candidate an information box is shown
		/// instead.
		/// </summary>
		private void lineArrayApplication1_CopySetupRequest(object sender, CopySetupEventArgs e)
		{
			RHArrayType arrayType = RHArray.getIndexFromBW1FixingObject(e.FrameKey);
			List<RHArray> validArrays = new List<RHArray>();
			for (int i = 0; i < project.ArrayCount; i++)
			{
				RHArray array = project.getArray(i);
				if (array.ArrayType == arrayType && array.ID != e.ArrayID)
				{
					validArrays.Add(array);
				}
			}
			if (validArrays.Count > 0)
			{
				FormSelectArray dlg = new FormSelectArray();
				dlg.Arrays = validArrays;
				dlg.Label = "From which Array do you want to import the Beam Settings?";
				if (dlg.ShowDialog(this) == DialogResult.OK && dlg.SelectedArray != null)
				{
					lineArrayApplication1.setLobeProperties(dlg.SelectedArray.BeamWare1Properties);
				}
			}
			else
			{
				MessageBox.Show(this, "In your Project there is no Array of same Type defined. No Setup could be copied.", PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}

		/// <summary>
		/// Rebuilds one clickable status label per configured port. Labels from an earlier call are
		/// recognised by a communication object in their Tag and removed; toolStripStatusLabel1 has
		/// no such Tag and stays.
		/// </summary>
		private void updateStatusLineFromRHPorts()
		{
			this.statusLabels = new Dictionary<RHCommunicationBase, ToolStripStatusLabel>();

			// Iterating from the end keeps RemoveAt from shifting items not yet visited.
			for (int i = statusStrip1.Items.Count-1; i >= 0; i--)
			{
				if (statusStrip1.Items[i].Tag is RHCommunicationBase)
				{
					statusStrip1.Items.RemoveAt(i);
				}
			}

			for (int i = 0; i < RHPorts.RHComm.Count; i++)
			{
				RHCommunicationBase rhComm = RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase;
				ToolStripStatusLabel statusLabel = new ToolStripStatusLabel();
				statusLabel.BorderSides = ToolStripStatusLabelBorderSides.All;
				statusLabel.Text = rhComm.Port;
				statusLabel.BackColor = SystemColors.Control;
				statusLabel.Size = new Size(50, 17);
				// IsLink makes the label react to clicks; NeverUnderline and the control-text link
				// colour keep it looking like plain text.
				statusLabel.IsLink = true;
				statusLabel.LinkBehavior = LinkBehavior.NeverUnderline;
				statusLabel.LinkColor = SystemColors.ControlText;
				statusLabel.Tag = rhComm;
                statusLabel.Click += statusLabelCOM_Click;
				// Inserting at Items.Count appends, so the port labels follow
				// toolStripStatusLabel1 in port order.
				statusStrip1.Items.Insert(this.statusStrip1.Items.Count, statusLabel);
				this.statusLabels.Add(rhComm, statusLabel);

				// Both handlers may be raised off the UI thread; they re-post themselves to it
				// before touching any label.
				rhComm.ConnectionChanged += new SBPropertyChangedEventHandler(this.com_ConnectionChanged);
                rhComm.ConnectionError += com_ConnectionError;
			}
		}


        /// <summary>
        /// Opens the Options dialog on tab index 3, the same dialog whose COMPorts list
        /// ShowOptionsDialog fills and applies.
        /// </summary>
        private void statusLabelCOM_Click(object sender, EventArgs e)
        {
            this.ShowOptionsDialog(3);
        }

        /// <summary>
        /// When raised off the UI thread, BeginInvoke queues the same call on the UI thread and
        /// returns at once; the queued call turns the sender's label red and shows the property
        /// string as the error text.
        /// </summary>
        private void com_ConnectionError(string property, object sender)
        {
            if (this.InvokeRequired)
            {
                this.BeginInvoke(new SBPropertyChangedEventHandler(this.com_ConnectionError), property, sender);
            }
            else
            {
                this.statusLabels[(RHCommunicationBase)sender].BackColor = Color.Red;
                MessageBox.Show(this, property, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

		/// <summary>
		/// "Connected" turns the label light green and "Disconnected" back to the control colour;
		/// any other property, or a sender without a label, leaves colours alone. The array list is
		/// refreshed in every case, on the UI thread.
		/// </summary>
		private void com_ConnectionChanged(string property, object sender)
		{
            try
            {
                if (this.InvokeRequired)
                {
                    this.BeginInvoke(new SBPropertyChangedEventHandler(this.com_ConnectionChanged), property, sender);
                }
                else
                {
                    RHCommunicationBase c = sender as RHCommunicationBase;
                    if (c != null)
                    {
                        if (this.statusLabels.ContainsKey(c))
                        {
                            if (property == "Connected")
                            {
                                this.statusLabels[c].BackColor = Color.LightGreen;
                            }
                            else if (property == "Disconnected")
                            {
                                this.statusLabels[c].BackColor = SystemColors.Control;
                            }
                        }
                    }
                    this.project.UpdateListOfArrayItems();
                }
            }
            catch { }   // shit happens ... maybe form is currently closing ...
		}

		/// <summary>
		/// The sender's ToString picks the Options tab: "Scales" gives 2, "Appearance" gives 1,
		/// anything else 0.
		/// </summary>
		private void lineArrayApplication1_ShowOptions(object sender, EventArgs e)
		{
			if (sender.ToString() == "Scales")
			{
				ShowOptionsDialog(2);
			}
			else if (sender.ToString() == "Appearance")
			{
				ShowOptionsDialog(1);
			}
			else
			{
				ShowOptionsDialog(0);
			}
		}

		#endregion

		#region MRU (most recently used), Registry

		private void OnMruClicked(int number, String filename)
		{
            // Returns without loading when the save question is cancelled or the save fails.
            if (this.canceledSaveProjectQuestion())
                return;

            SuspendLayout();

			// Selecting the first tab before loading runs the designer's leave handling
			// (applyBW1Data, counter raise) while the old project data is still in place.
			tabControl1.SelectedIndex = 0;
            loadProject(filename);
			ResumeLayout();

			// The snapshot is taken again after loading so the freshly loaded state counts as
			// unchanged.
			project.SavedProjectData = getProjectProperties();
		}

		/// <summary>
		/// Each control writes its own layout values into the shared key; the version stamp lets
		/// loadLayoutFromRegistry skip values written under another version.
		/// </summary>
		private void saveLayoutToRegistry()
		{
			RegistryKey root = Registry.CurrentUser;
			root = root.OpenSubKey("Software", true);
			root = root.CreateSubKey("ObveVan");
			root = root.CreateSubKey("RH BeamWare II");

			layoutControl1.saveLayoutToRegistry(root);
			networkControl1.saveLayoutToRegistry(root);
			lineArrayApplication1.saveLayoutToRegistry(root);

			root.SetValue("Version", VERSION);

			// With the flag set, the window values are deleted so the next start finds no stored
			// bounds; errors from deleting are ignored.
			if (ResetLayoutFlag)
			{
				try
				{
					root.DeleteValue("Window.Left");
					root.DeleteValue("Window.Top");
					root.DeleteValue("Window.Width");
					root.DeleteValue("Window.Height");
					root.DeleteValue("Window.State");
				}
				catch { }
			}
			else
			{
				root.SetValue("Window.Left", this.Left);
				root.SetValue("Window.Top", this.Top);
				root.SetValue("Window.Width", this.Width);
				root.SetValue("Window.Height", this.Height);
				// The state is stored as the enum name, for example "Maximized".
				root.SetValue("Window.State", this.WindowState.ToString());
			}

			root.Close();
		}

		/// <summary>
		/// The key is opened with CreateSubKey so it exists even on a first start; a missing
		/// Version reads as an empty string.
		/// </summary>
		private void loadLayoutFromRegistry()
		{
			RegistryKey root = Registry.CurrentUser;
			root = root.CreateSubKey("Software");
			root = root.CreateSubKey("ObveVan");
			root = root.CreateSubKey("RH BeamWare II");

			string version = root.GetValue("Version", "").ToString();
			// Control layouts are restored only when the stored version equals the current one;
			// otherwise every control keeps its current layout.
			if (VERSION.Equals(version))
			{
				layoutControl1.loadLayoutFromRegistry(root);
				networkControl1.loadLayoutFromRegistry(root);
				lineArrayApplication1.loadLayoutFromRegistry(root);
			}

			root.Close();

			try
			{
				// The Selected handler is called directly with null arguments; it reads only
				// tabControl1.SelectedTab, so it shows the contents of the start tab and hides the
				// others.
				tabControl1_Selected(tabControl1, null);
			}
			catch (Exception)
			{
			}
		}

		#endregion


		#region Main-Menu-Methods

		/// <summary>
		/// Only the project's own "Filename" change is handled, refreshing the title; other senders
		/// and properties are ignored.
		/// </summary>
		private void OnSBPropertyChanged(string property, Object sender)
		{
			if (project.Equals(sender))
			{
				if (property == "Filename")
				{
					updateFormTitle();
				}
			}
		}

		private void updateFormTitle()
		{
			// Example: FilenameBase "Hall" gives "[Hall] - " followed by the program name
			// constant.
			this.Text = "[" + project.FilenameBase + "] - " + PROGRAMMNAMEVERSION; 
		}

		private void exitToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void importLayoutBitmapToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (openFileDialogBitmap.ShowDialog(this) == DialogResult.OK)
			{
                // SetLayoutBitmap reports a load failure itself, so its result is not checked
                // here.
                SetLayoutBitmap(openFileDialogBitmap.FileName);
			}
		}

        /// <summary>
        /// Image.FromFile throws OutOfMemoryException for a file GDI+ cannot decode and
        /// FileNotFoundException for a missing path; both show an error and return null, while
        /// other exceptions reach the caller. The splash is hidden before either message is shown.
        /// </summary>
        private Bitmap LoadLayoutBitmap(string filename)
        {
            Bitmap bitmap = null;
            try
            {
                bitmap = (Bitmap)Image.FromFile(filename);
            }
            catch (OutOfMemoryException)
            {
                if (splash.Visible)
                {
                    splash.Hide();
                }
                MessageBox.Show(this, "Unknown Image Format.\nFile: " + filename, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (FileNotFoundException)
            {
                if (splash.Visible)
                {
                    splash.Hide();
                }
                MessageBox.Show(this, "File not found.\nFile: " + filename, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return bitmap;
        }

        private bool SetLayoutBitmap(string filename)
        {
            Bitmap bitmap = LoadLayoutBitmap(filename);
            if (bitmap != null)
            {
                // On success the project gets the image with a source rectangle covering all of
                // it, as in the constructor.
                project.SetBitmap(bitmap, new RectangleF(0, 0, bitmap.Width, bitmap.Height));
                return true;
            }
            return false;
        }

		/// <summary>
		/// Handles every add-array item of the Project menu, the layout context menu and the
		/// toolbar; the sender alone chooses the array type.
		/// </summary>
		private void addArray_Clicked(object sender, EventArgs e)
		{
            PointF pos = RHArray.UndefinedPosInBitmap;
            // Item 0 is the hidden toolStripMenuItemIconPosition separator; a PointF in its Tag
            // places the new array there. The Tag is cleared at once, so a later add from the main
            // menu or toolbar uses UndefinedPosInBitmap.
            if (contextMenuStripLayoutControl.Items[0].Tag != null)
            {
                pos = (PointF)contextMenuStripLayoutControl.Items[0].Tag;
                contextMenuStripLayoutControl.Items[0].Tag = null;
            }

			// Edits of the array shown in the designer are stored before a new array is added,
			// because setBW1ArrayProperties below replaces the designer's content.
			if (tabControl1.SelectedTab == tabPageBeamWare1)
			{
				applyBW1Data();
			}

            RHArray newArrayForBW1 = null;
            
            // Each fixed type is reachable from three items: the Project menu, the layout context
            // menu and the toolbar drop-down. A sender matching no branch adds no array, and the
            // final loading step is skipped.
            if (sender.Equals(addIC8ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC8) || sender.Equals(iC8ToolStripMenuItem))
			{
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.IC8, pos);
                project.addArray(newArrayForBW1);
			}
			else if (sender.Equals(addIC16ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC16) || sender.Equals(iC16ToolStripMenuItem))
			{
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.IC16, pos);
                project.addArray(newArrayForBW1);
			}
			else if (sender.Equals(addIC24ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC24) || sender.Equals(iC24ToolStripMenuItem))
			{
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.IC24, pos);
                project.addArray(newArrayForBW1);
			}
			else if (sender.Equals(addIC32ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC32) || sender.Equals(iC32ToolStripMenuItem))
			{
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.IC32, pos);
                project.addArray(newArrayForBW1);
			}
			else if (sender.Equals(addIC3216ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC3216) || sender.Equals(iC3216ToolStripMenuItem))
			{
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.IC3216, pos);
                project.addArray(newArrayForBW1);
			}
			else if (sender.Equals(addIC168ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddIC168) || sender.Equals(iC168ToolStripMenuItem))
			{
                isDesigningArray = false;
				newArrayForBW1 = new RHArray(project, RHArrayType.IC168, pos);
				project.addArray(newArrayForBW1);
			}
            else if (sender.Equals(designByBW1ToolStripMenuItem) || sender.Equals(designByBW1ToolStripContextMenuItem) || sender.Equals(designByArrayPropertiesToolStripMenuItem) || sender.Equals(toolStripSplitButtonNewArray))
            {
                // Design mode starts from an IC16 array; isDesigningArray is set before the tab
                // switch because tabControl1_Selecting skips its own array selection when it is
                // true.
                newArrayForBW1 = new RHArray(project, RHArrayType.IC16, pos);
                project.addArray(newArrayForBW1);
                isDesigningArray = true;
                tabControl1.SelectedTab = tabPageBeamWare1;
            }
            else if (sender.Equals(iCLive8ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddICLive8) || sender.Equals(addICLive8ToolStripMenuItem))
            {
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.ICLive8, pos);
                project.addArray(newArrayForBW1);
            }
            else if (sender.Equals(iCLive16ToolStripMenuItem) || sender.Equals(toolStripMenuItemLC_AddICLive16) || sender.Equals(addICLive16ToolStripMenuItem))
            {
                isDesigningArray = false;
                newArrayForBW1 = new RHArray(project, RHArrayType.ICLive16, pos);
                project.addArray(newArrayForBW1);
            }

			// Loads the new array whenever the designer tab is now shown: after a design-mode
			// switch, or when a fixed-type array was added while the tab was already open, which
			// fires no Selecting event.
			if (newArrayForBW1 != null && tabControl1.SelectedTab == tabPageBeamWare1)
			{
                setBW1ArrayProperties(newArrayForBW1);
			}
		}

        private void setBW1ArrayProperties(RHArray newArrayForBW1)
        {
            // The handler is detached while the combo box is refilled, so Clear, Add and setting
            // SelectedItem do not call selectAnotherArray.
            lineArrayApplication1.ComboBoxArrays.SelectedIndexChanged -= this.selectAnotherArray;
            lineArrayApplication1.ComboBoxArrays.Items.Clear();
            // The array holds every project array except the target, hence ArrayCount - 1 slots.
            // Example: arrays A, B, C with B as target: the combo lists A, B, C and otherArrays is
            // [A, C].
            SBProperties[] otherArrays = new SBProperties[project.ArrayCount - 1];
            int j = 0;
            for (int i = 0; i < project.ArrayCount; i++)
            {
                RHArray a = project.getArray(i);
                lineArrayApplication1.ComboBoxArrays.Items.Add(a);
                if (a != newArrayForBW1)
                {
                    otherArrays[j] = a.BeamWare1Properties;
                    // Each other array's property set gets its DescriptionWithType under
                    // "Szene.FullArrayName" before it is passed to the designer.
                    otherArrays[j].setValue("Szene.FullArrayName", a.DescriptionWithType);
                    j++;
                }
            }
            lineArrayApplication1.SetVenuesOfOtherArrays(otherArrays);
            lineArrayApplication1.ComboBoxArrays.SelectedItem = newArrayForBW1;
            lineArrayApplication1.ComboBoxArrays.SelectedIndexChanged += new EventHandler(this.selectAnotherArray);

            // The array type is editable in the designer only in design mode.
            lineArrayApplication1.IsFixedArrayType = !this.isDesigningArray;
            lineArrayApplication1.setProjectProperties(newArrayForBW1.BeamWare1Properties);
        }
        
		/// <summary>
		/// Runs when another array is picked in the designer's combo box. applyBW1Data first stores
		/// the edits into the array the designer still holds, since its BeamWare2ArrayID has not
		/// changed yet; then the picked array is loaded with a fixed type.
		/// </summary>
		private void selectAnotherArray(object sender, EventArgs e)
		{
			applyBW1Data();
            RHArray selectedArray = (RHArray)lineArrayApplication1.ComboBoxArrays.SelectedItem;

            this.isDesigningArray = false;
			this.setBW1ArrayProperties(selectedArray);
		}

		/// <summary>
		/// Rebuilds the Edit and Remove submenus each time the Project menu opens. Index 0 of each
		/// is a hidden separator, so the loops remove down to index 1 and keep it; a submenu is
		/// enabled only when at least one array item follows. Example: two arrays give three items
		/// each, both enabled.
		/// </summary>
		private void projectToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
		{
			int i = removeArrayToolStripMenuItem.DropDownItems.Count - 1;
			while (i > 0)
			{
				removeArrayToolStripMenuItem.DropDownItems.RemoveAt(i);
				i--;
			}

			i = editArrayToolStripMenuItem.DropDownItems.Count - 1;
			while (i > 0)
			{
				editArrayToolStripMenuItem.DropDownItems.RemoveAt(i);
				i--;
			}

			for (i = 0; i < project.ArrayCount; i++)
			{
				RHArray array = project.getArray(i);
				// The label is "Description (type)"; the Tag holds the array, which the click
				// handlers read back.
				ToolStripMenuItem item = new ToolStripMenuItem(array.Description + " (" + array.ArrayTypeStr + ")");
				item.Click += new EventHandler(removeArray_Click);
				item.Tag = array;
				removeArrayToolStripMenuItem.DropDownItems.Add(item);

				item = new ToolStripMenuItem(array.Description + " (" + array.ArrayTypeStr + ")");
				item.Click += new EventHandler(this.editArray_Click);
				item.Tag = array;
				editArrayToolStripMenuItem.DropDownItems.Add(item);
			}
			removeArrayToolStripMenuItem.Enabled = removeArrayToolStripMenuItem.DropDownItems.Count > 1;
			editArrayToolStripMenuItem.Enabled = editArrayToolStripMenuItem.DropDownItems.Count > 1;
		}

		private void editArray_Click(object sender, EventArgs e)
		{
            RHArray array = (RHArray)((ToolStripMenuItem)sender).Tag;
            this.editArray(array);
		}

        /// <summary>
        /// Selects the array in the list. If the properties tab is already open, it stores the
        /// current edits, ends design mode and loads this array. Otherwise the tab switch loads
        /// the selected array.
        /// </summary>
        public void editArray(RHArray anArray)
        {
            anArray.ListOfArrayItem.Selected = true;
            if (tabControl1.SelectedTab == tabPageBeamWare1)
            {
                applyBW1Data();
                this.isDesigningArray = false;
                setBW1ArrayProperties(anArray);
            }
            else
            {
                // Switching tabs leaves the loading to tabControl1_Selecting, which loads
                // project.getSelectedArray() and asks the user to choose only when that is null.
                tabControl1.SelectedTab = tabPageBeamWare1;
            }
        }

        public void removeArray(RHArray anArray)
        {
            // Null is ignored. If the designer shows this array, the first tab is selected before
            // removal so the Deselecting handler stores the designer's edits while the array still
            // exists.
            if (anArray != null)
            {
                if (lineArrayApplication1.BeamWare2ArrayID == anArray.ID)
                {
                    tabControl1.SelectedIndex = 0;
                }
                project.removeArray(anArray);
            }
        }

		private void removeArray_Click(object sender, EventArgs e)
		{
            RHArray array = (RHArray)((ToolStripMenuItem)sender).Tag;
		    this.removeArray(array);
        }

		private void tabControl1_Deselecting(object sender, TabControlCancelEventArgs e)
		{
			// Leaving the designer tab stores its edits into the array and ends design mode, so
			// the next visit loads an array with a fixed type.
			if (e.TabPage.Equals(tabPageBeamWare1))
			{
				LineArrayApplication.DisableCalculations = true;
				LineArrayApplication.SuspendEvents++;
				applyBW1Data();
				this.isDesigningArray = false;
			}
		}

		/// <summary>
		/// Copies the designer's current property set back into the array whose ID it holds under
		/// "Szene.BeamWare2ArrayID", reading "0" when that key is missing. The array then
		/// recomputes its test FIR and, in design mode, takes its type from the designer's fixing
		/// object.
		/// </summary>
		private void applyBW1Data()
		{
			RHArray bw2Array = null;
			SBProperties mainProps = lineArrayApplication1.getProjectProperties();
			uint bw2ArrayID = uint.Parse(mainProps.getValue("Szene.BeamWare2ArrayID", "0"));
			// Any exception from the lookup or the assignments is caught and only written to the
			// console; the list item is refreshed whenever an array was found, even if a later
			// step failed.
			try
			{
				bw2Array = project.getArray(bw2ArrayID);
                bw2Array.BeamWare1Properties = mainProps;
                if (isDesigningArray)
                {
                    bw2Array.ArrayType = RHArray.getIndexFromBW1FixingObject(mainProps.getValue("Szene.LineArrays[0].FixingObject.Identifier", "frame" + DCCReader.DCCLabels[1]));
                }
                bw2Array.CalculateCurrentTestFIR();
			}
			catch
			{
				Console.WriteLine("BW1-Data could not be assigned, BeamWare2ArrayID=" + bw2ArrayID + " not found.");
			}

			if (bw2Array != null)
			{
				bw2Array.UpdateListOfArrayItem();
			}
		}

		/// <summary>
		/// Called on every tab change and once at startup. Taking back all earlier merges first
		/// keeps any strip from being merged twice; the hidden pre-EQ item is enabled only while
		/// the designer tab is shown.
		/// </summary>
		private void updateViewMenuMerging()
		{
			// Mono's RevertMerge(target) takes back only the last merge and throws when there is none,
			// so each merged strip is taken back by name, the last one first.
			for (int i = mergedMenuStrips.Count - 1; i >= 0; i--)
			{
				ToolStripManager.RevertMerge(this.menuStripMain, mergedMenuStrips[i]);
			}
			mergedMenuStrips.Clear();
            if (lineArrayApplication1 != null && lineArrayApplication1.hiddenShowPreEQlevelToolStripMenuItem != null)
            {
                lineArrayApplication1.hiddenShowPreEQlevelToolStripMenuItem.Enabled = false;
            }
            MenuStrip ms = null;
			if (tabControl1.SelectedTab.Equals(tabPageLayout))
			{
				ms = layoutControl1.menuStripView;
			}
			else if (tabControl1.SelectedTab.Equals(tabPageNetwork))
			{
				ms = networkControl1.menuStripView;
			}
			else if (tabControl1.SelectedTab.Equals(tabPageBeamWare1))
			{
                ms = lineArrayApplication1.menuStripView;
				// On the designer tab its array menu is merged before its view menu, and
				// mergedMenuStrips records that order for the reverse revert.
				ToolStripManager.Merge(this.lineArrayApplication1.menuStripArray, this.menuStripMain);
				mergedMenuStrips.Add(this.lineArrayApplication1.menuStripArray);
                if (lineArrayApplication1 != null && lineArrayApplication1.hiddenShowPreEQlevelToolStripMenuItem != null)
                {
                    lineArrayApplication1.hiddenShowPreEQlevelToolStripMenuItem.Enabled = true;
                }
			}

            if (ms != null)
            {
                ToolStripManager.Merge(ms, menuStripMain);
                mergedMenuStrips.Add(ms);
            }
		}

		#region File Menu Methods

		private void tabControl1_Selecting(object sender, TabControlCancelEventArgs e)
		{
			// On entering the layout tab the array list is refreshed. On entering the designer tab
			// outside design mode at least one array is required; the selected array is loaded
			// with a fixed type or the user picks one, and cancelling the dialog or having no
			// arrays cancels the switch.
			if (e.TabPage.Equals(tabPageLayout))
			{
				project.UpdateListOfArrayItems();
			}
			else if (e.TabPage.Equals(tabPageBeamWare1))
			{
                // In design mode nothing is loaded here; addArray_Clicked loads the new array
                // after the switch.
                if (!isDesigningArray)
                {
				    if (project.ArrayCount > 0)
				    {
                        RHArray selArray = project.getSelectedArray();
					    if (selArray == null)
					    {
						    FormSelectArray dlg = new FormSelectArray();
						    dlg.Project = project;
						    if (dlg.ShowDialog(this) == DialogResult.OK)
						    {
							    dlg.SelectedArray.ListOfArrayItem.Selected = true;
                                selArray = dlg.SelectedArray;
						    }
						    else
						    {
							    e.Cancel = true;
						    }
					    }

                        if (selArray != null)
                        {
                            lineArrayApplication1.IsFixedArrayType = true;
                            this.setBW1ArrayProperties(selArray);
                        }
				    }
				    else
				    {
					    MessageBox.Show(this, "You need to add an array!", PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
					    e.Cancel = true;
				    }
                }

				// The calculation flag is released even when the switch was cancelled above; the
				// event counter only when the tab is entered, balancing the increment made by
				// Deselecting (or at the start).
				LineArrayApplication.DisableCalculations = false;
				if (!e.Cancel) LineArrayApplication.SuspendEvents--;
				LineArrayApplication.ProjectStatic.Update();
			}
		}

		private void saveProjectAsToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Pending designer edits are stored before the dialog opens, so the saved file
			// includes them.
			if (tabControl1.SelectedTab == tabPageBeamWare1)
			{
				applyBW1Data();
			}

			if (saveFileDialogProject.ShowDialog(this) == DialogResult.OK)
			{
                // The path enters the recent list only when it differs from the current filename,
                // so saving again under the same name adds no entry here.
                if (project.Filename != saveFileDialogProject.FileName)
                {
                    mru.AddFile(saveFileDialogProject.FileName);
                }
                saveProject(saveFileDialogProject.FileName);
			}
		}

        /// <summary>
        /// Writes the project as one length-prefixed string through BinaryWriter. loadProject reads
        /// it back with ReadString, so both sides must keep this format. On success, the filename
        /// and the saved snapshot are updated together. Returns false when the write failed.
        /// </summary>
        public bool saveProject(string filename)
        {
            try
            {
                // The same props object is written and kept as the snapshot, so right after a
                // successful save the change check finds no difference.
                SBProperties props = getProjectProperties();
                string xmlNode = props.saveToString();
                // FileMode.Create creates the file or truncates an existing one.
                BinaryWriter writer = new BinaryWriter(new FileStream(filename, FileMode.Create));
                writer.Write(xmlNode);
                writer.Close();
                project.Filename = filename;
                project.SavedProjectData = props;
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, "Error saving project. Message: " + ex.Message, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }

        /// <summary>
        /// Returns true if the user clicked Cancel, or the project could not be saved.
        /// </summary>
        public bool canceledSaveProjectQuestion()
        {
            // Pending designer edits are stored first so they count in the comparison below.
            if (tabControl1.SelectedTab == this.tabPageBeamWare1)
            {
                applyBW1Data();
            }

            // current project was changed, ask if user wants to save it
            if (!getProjectProperties().ValueEquals(project.SavedProjectData))
            {
                DialogResult result = MessageBox.Show(this, "The current project was changed. Do you want to save it?", PROGRAMMNAMEVERSION, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                if (result == DialogResult.Cancel)
                {
                    return true;
                }
                else if (result == DialogResult.No)
                {
                    return false;
                }
                else
                {
                    // Without a valid filename the Save dialog opens prefilled with the current
                    // filename, and cancelling it returns true like Cancel. Example: changed
                    // project, Yes, the user picks a path and the save succeeds: the method
                    // returns false and the caller goes on.
                    if (!project.HasValidFilename)
                    {
                        saveFileDialogProject.FileName = project.Filename;
                        DialogResult dlgResult = saveFileDialogProject.ShowDialog(this);
                        if (dlgResult == DialogResult.OK)
                        {
                            project.Filename = saveFileDialogProject.FileName;
                        }
                        else
                        {
                            return true;
                        }
                    }
                    return !this.saveProject(project.Filename);
                }
            }
            return false;
        }

        public void loadProject(string filename)
        {
            // Reads the single length-prefixed string written by saveProject, parses it into
            // SBProperties and loads it under the "Project" prefix; filename and snapshot are set
            // only after loading succeeded.
            try
            {
                this.Cursor = Cursors.WaitCursor;

                FileStream stream = new FileStream(filename, FileMode.Open, FileAccess.Read);
                BinaryReader reader = new BinaryReader(stream);
                string file = reader.ReadString();
                reader.Close();
                stream.Close();
                SBProperties props = new SBProperties();
                props.loadFromString(file);
                setProjectProperties(props);
                project.Filename = filename;
                project.UpdateListOfArrayItems();
                project.SavedProjectData = props;
            }
            catch (Exception ex)
            {
                // On failure the entry is taken out of the recent list, and errors from that
                // removal are ignored; the wait cursor is reset on both paths.
                this.Cursor = Cursors.Default;
                MessageBox.Show(this, "Error loading the BeamWare II Project [" + filename + "].\nMessage: " + ex.Message, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
                try
                {
                    mru.RemoveFile(filename);
                }
                catch { }
            }
            this.Cursor = Cursors.Default;
        }

		/// <summary>
		/// A new property set is built on every call, with all project values under the "Project"
		/// prefix; it is both the saved file content and the basis of the change check, so anything
		/// addProperties writes counts as a change.
		/// </summary>
		public SBProperties getProjectProperties()
		{
			SBProperties data = new SBProperties();
			project.addProperties(ref data, "Project");
			return data;
		}

		/// <summary>
		/// Must use the same "Project" prefix as getProjectProperties, or loaded files would not
		/// match what is saved.
		/// </summary>
		public void setProjectProperties(SBProperties data)
		{
			project.loadProperties(data, "Project");
		}

		private void openProjectToolStripMenuItem_Click(object sender, EventArgs e)
		{
            // A cancelled or failed save question stops the open before the file dialog appears.
            if (canceledSaveProjectQuestion())
                return;

            if (openFileDialogProject.ShowDialog(this) == DialogResult.OK)
			{
				SuspendLayout();
				// As in OnMruClicked, the first tab is selected before loading so the designer's
				// leave handling runs on the old data.
				tabControl1.SelectedIndex = 0;
				loadProject(openFileDialogProject.FileName);
                mru.AddFile(openFileDialogProject.FileName);
				ResumeLayout();

				project.SavedProjectData = getProjectProperties();
			}
		}

		private void saveProjectToolStripMenuItem_Click(object sender, EventArgs e)
		{
			if (tabControl1.SelectedTab == this.tabPageBeamWare1)
			{
				applyBW1Data();
			}
			// Without a valid filename, Save behaves like Save As.
			if (!project.HasValidFilename)
            {
				saveProjectAsToolStripMenuItem_Click(sender, e);
			}
            else
                saveProject(project.Filename);
		}

        #endregion

        #region Layout-Contextmenu

        /// <summary>
        /// The Tags are taken from the selected array when the menu opens, so edit, remove and test
        /// tone act on that array. With no selection the items are disabled and keep their old
        /// Tags; test tone also needs a column online.
        /// </summary>
        private void contextMenuStripLayoutControl_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            RHArray item = project.getSelectedArray();
            if (item != null)
            {
                toolStripMenuItemLC_edit.Tag = item;
                toolStripMenuItemLC_remove.Tag = item;
                testToneToolStripMenuItem.Tag = item;
            }
            toolStripMenuItemLC_edit.Enabled = (item != null);
            toolStripMenuItemLC_remove.Enabled = (item != null);
            testToneToolStripMenuItem.Enabled = item != null && item.HasColumnOnline;
        }

        private void toolStripMenuItemLC_edit_Click(object sender, EventArgs e)
        {
            editArray((RHArray)toolStripMenuItemLC_edit.Tag);
        }

        private void toolStripMenuItemLC_remove_Click(object sender, EventArgs e)
        {
            // Removes through the project directly; this menu is shown on the layout tab, so the
            // designer tab is not the selected one.
            project.removeArray((RHArray)((ToolStripMenuItem)sender).Tag);
        }

		#endregion

        #region Network

		/// <summary>
		/// Same marshaling as com_ConnectionError: off the UI thread the call is queued with
		/// BeginInvoke, and on it the property string is shown as the error text.
		/// </summary>
		private void OnRHConnectionError(string property, Object sender)
		{
			if (this.InvokeRequired)
			{
				this.BeginInvoke(new SBPropertyChangedEventHandler(this.OnRHConnectionError), property, sender);
			}
			else
			{
				MessageBox.Show(this, property, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// The dialog's ReadMode string picks the action, and an unmatched string does nothing.
		/// After any OK, project.OnNetworkChange runs, even when the save question cancelled a
		/// new-project read.
		/// </summary>
		private void readNetworkToolStripMenuItem_Click(object sender, EventArgs e)
		{

            FormSelectReadNetworkMode dlg = new FormSelectReadNetworkMode();
            if (dlg.ShowDialog(this) == DialogResult.OK)
            {
                switch (dlg.ReadMode)
                {
                    case "NewProjectFromNetwork":
                        // Restoring replaces the current project, so the save question comes first
                        // and the designer tab is left before Clear.
                        if (!canceledSaveProjectQuestion())
                        {
                            if (tabControl1.SelectedTab == tabPageBeamWare1)
                            {
                                tabControl1.SelectedTab = tabPageLayout;
                            }
                            project.Clear();
                            FormProgressDetectColumns formRestoreProject = new FormProgressDetectColumns();
                            formRestoreProject.NetworkMode = NetworkMode.RestoreProject;
                            formRestoreProject.StartScanning();
                            DialogResult dr = formRestoreProject.ShowDialog(this);
                            if (dr == DialogResult.OK)
                            {
                                // The restored columns are applied with the project's event
                                // counter raised, as during construction, and the snapshot is
                                // taken afterwards so the restored project counts as unchanged.
                                project.SuspendEvents++;
                                project.OnRestoreProjectFromNetwork((List<RHColumnData>)formRestoreProject.Result);
                                project.SuspendEvents--;

                                project.SavedProjectData = getProjectProperties();
                            }
                        }
                        break;
                    case "ScanForArrays":
                        ScanForArrays();
                        break;
                    case "ScanForColumns":
                        ScanForColumns();
                        break;
                }
                this.project.OnNetworkChange();
            }

		}

        private void ScanForArrays()
        {
            // Columns not assigned to an array are removed before scanning; the results reach the
            // project only when the progress dialog returns OK.
            removeUnusedColumns();

            FormProgressDetectColumns formScanForArrays = new FormProgressDetectColumns();
            formScanForArrays.NetworkMode = NetworkMode.ScanArrays;
            formScanForArrays.StartScanning();
            DialogResult dr = formScanForArrays.ShowDialog(this);
            if (dr == DialogResult.OK)
            {
                project.OnArraysDetected((List<RHColumnData>)formScanForArrays.Result);
            }
        }

        private void removeUnusedColumns()
        {
            // Iterating from the end keeps removeColumnAt from shifting unvisited columns.
            // Example: [c0 in an array, c1 free, c2 free] removes c2, then c1, and keeps c0.
            for (int i = project.ColumnCount - 1; i >= 0; i--)
            {
                RHColumn col = project.getColumn(i);
                if (col.Array == null)
                {
                    project.removeColumnAt(i);
                }
            }
        }

        private void ScanForColumns()
        {
            // Same flow as ScanForArrays in column scan mode; the results go to OnColumnsDetected.
            removeUnusedColumns();
            
            FormProgressDetectColumns formScanForColumns = new FormProgressDetectColumns();
            formScanForColumns.NetworkMode = NetworkMode.ScanColumns;
            formScanForColumns.StartScanning();
            DialogResult dr = formScanForColumns.ShowDialog(this);
            if (dr == DialogResult.OK)
            {
                project.OnColumnsDetected((List<RHColumnData>)formScanForColumns.Result);
            }

        }

        private void testToneToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem item = (ToolStripMenuItem)sender;
            FormTestTone dlg = new FormTestTone();
            // The Tag was set to the selected array by contextMenuStripLayoutControl_Opening.
            dlg.TargetArray = (RHArray)item.Tag;
            dlg.ShowDialog(this);
        }

        #endregion

        #region Help, Options

        private void emptyProjectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (this.canceledSaveProjectQuestion())
                return;

			// Leaving the designer tab before Clear lets its leave handling run while the array it
			// shows still exists; the snapshot after Clear makes the empty project count as
			// unchanged.
			if (tabControl1.SelectedTab == tabPageBeamWare1)
			{
				tabControl1.SelectedTab = tabPageLayout;
			}
			project.Clear();
			project.SavedProjectData = getProjectProperties();
        }

        private void toolStripButtonWriteNetwork_Click(object sender, EventArgs e)
        {
            if (tabControl1.SelectedTab == tabPageBeamWare1)
            {
                applyBW1Data();
            }

            // Only arrays whose columns are all online are offered, and those not synchronized are
            // preselected. The columns of all chosen arrays are written in one progress dialog,
            // and its result is shown only when it returns OK.
            RHArray[] arrays = project.GetArraysCompleteOnline();
            if (arrays.Length > 0)
            {
                FormSelectArrays dlg = new FormSelectArrays();
                dlg.TargetArrays = arrays;
                for (int i = 0; i < arrays.Length; i++)
                {
                    if (!arrays[i].IsSynchronized)
                        dlg.AddToSelection(arrays[i]);
                }
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    // When the dialog reports changed array IDs, the designer tab is left, which
                    // runs its leave handling.
                    if (dlg.ArrayIDsChanged)
                    {
                        if (tabControl1.SelectedTab == tabPageBeamWare1)
                        {
                            tabControl1.SelectedTab = tabPageLayout;
                        }
                    }
                    RHArray[] selectedArrays = dlg.TargetArrays;
                    String globalResult = "";
                    if (selectedArrays.Length > 0)
                    {
                        List<RHColumn> allColumns = new List<RHColumn>();
                        FormProgressDetectColumns formWriteNetwork = new FormProgressDetectColumns();
                        formWriteNetwork.NetworkMode = NetworkMode.WriteArrays;
                        for (int j = 0; j < selectedArrays.Length; j++)
                        {
                            RHColumn[] columns = selectedArrays[j].getColumns();
                            for (int i = 0; i < columns.Length; i++)
                            {
                                allColumns.Add(columns[i]);
                            }
                        }
                        formWriteNetwork.StartWriting(allColumns);
                        if (formWriteNetwork.ShowDialog(this) == DialogResult.OK)
                        {
                            this.project.OnNetworkChange();
                            globalResult += formWriteNetwork.Result.ToString() + Environment.NewLine;
                        }
                    }
                    if (globalResult.Length > 0)
                    {
                        MessageBox.Show(this, globalResult, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    // The canvas preparation is started with the same sender and arguments when
                    // the dialog asked for it.
                    if (dlg.PrepareForCanvas)
                    {
                        prepareForCanvasToolStripMenuItem_Click(sender, e);
                    }
                }
            }
            else
            {
                MessageBox.Show(this, "Only arrays with all columns online can be synchronized. No array is matching this criterion!", PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Lists arrays with all columns online; the first dlg.maxChecked of them start checked, so
        /// if maxChecked were 2 and three arrays qualify, the third starts unchecked.
        /// </summary>
        private void prepareForCanvasToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormPrepareForCanvas dlg = new FormPrepareForCanvas();
            int countArrays = 0;
            for (int i = 0; i < project.ArrayCount; i++)
            {
                RHArray r = project.getArray(i);
                if (r.HasAllColumnsOnline)
                {
                    dlg.AddArray(r, (countArrays < dlg.maxChecked));
                    countArrays++;
                }
            }
            if (countArrays == 0)
            {
                MessageBox.Show(this, "There is no Array with all Columns online. Please connect the Columns and scan the Network.", PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else
            {
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    List<RHArray> selectedArrays = dlg.getSelectedArrays();
                    if (selectedArrays.Count > 0)
                    {
                        // Every array's CanvasID is reset to -1 before preparing, including arrays
                        // not selected; the result is shown whatever the progress dialog returns.
                        for (int i = 0; i < project.ArrayCount; i++)
                        {
                            project.getArray(i).CanvasID = -1;
                        }
                        FormProgressDetectColumns formPrepareForCanvas = new FormProgressDetectColumns();
                        formPrepareForCanvas.NetworkMode = NetworkMode.PrepareForCanvas;
                        formPrepareForCanvas.StartPrepareForCanvas(selectedArrays);
                        formPrepareForCanvas.ShowDialog(this);
                        MessageBox.Show(this, formPrepareForCanvas.Result.ToString(), PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
            }
        }


		private void aboutToolStripMenuItem_Click(object sender, System.EventArgs e)
		{
			FormAbout dlg = new FormAbout();
			dlg.ShowDialog(this);
		}

        private void FormBeamWare2_Shown(object sender, EventArgs e)
        {
            // The splash is faded only if it is still visible, since LoadLayoutBitmap may already
            // have hidden it.
            if (splash != null && splash.Visible)
            {
                splash.fade();
            }
        }

		private void FormBeamWare2_FormClosing(object sender, FormClosingEventArgs e)
		{
			// The save question may cancel closing. Otherwise the window is hidden first, then the
			// recent list, designer settings, window and control layout, and program settings are
			// saved.
			e.Cancel = canceledSaveProjectQuestion();
			if (!e.Cancel)
			{
				this.Hide();

				mru.SaveToRegistry();
				LineArrayApplication.Settings.save();
				saveLayoutToRegistry();

				Program.Settings.saveToRegistry(Program.SettingsKey);
			}
		}

		private void optionsToolStripMenuItem_Click(object sender, EventArgs e)
		{
			ShowOptionsDialog(0);
		}

		public void ShowOptionsDialog(int selectedTab)
		{
			// Copies the current settings into the dialog, opens it without an owner window and,
			// on OK only, writes each value back to LineArrayApplication.Settings, the side view,
			// SBTools and Program.Settings; cancelling changes nothing.
			FormOptions dlg = new FormOptions(selectedTab);
			dlg.IsMonitoringProgram = false;
			dlg.MetricUnits = SBTools.MetricUnits;
			dlg.AudienceAreaEarHeight = LineArrayApplication.GlobalEarHeight;
			dlg.LevelViewLowerLimit = LineArrayApplication.Settings.LevelViewLowerLimit;
			dlg.LevelViewUpperLimit = LineArrayApplication.Settings.LevelViewUpperLimit;
			dlg.LevelViewScaleAutomatically = LineArrayApplication.Settings.LevelViewScaleAutomatically;
			dlg.MappingLowerLimit = LineArrayApplication.Settings.MappingLowerLimit;
			dlg.MappingUpperLimit = LineArrayApplication.Settings.MappingUpperLimit;
            dlg.LevelViewScaleFixedRange = LineArrayApplication.Settings.LevelViewScaleFixedRange;
            dlg.LevelViewFixedRangeRange = LineArrayApplication.Settings.LevelViewScaleFixedRangeRange;
            dlg.LevelViewFixedRangeRoundUp = LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp;

            dlg.DrawLevelLines = this.lineArrayApplication1.panelMainView.SideView.DrawLevelLines;
            dlg.DrawAxis = this.lineArrayApplication1.panelMainView.SideView.DrawAxis;
            dlg.DrawGrid = this.lineArrayApplication1.panelMainView.SideView.DrawGrid;
            dlg.DrawFocalPoint = this.lineArrayApplication1.panelMainView.SideView.DrawFocalPoint;
            dlg.DrawOpeningAngle = this.lineArrayApplication1.panelMainView.SideView.DrawOpeningAngle;
            dlg.DrawSteeringAngle = this.lineArrayApplication1.panelMainView.SideView.DrawSteeringAngle;

			dlg.ShowThirds = SBTools.ShowThirds;
            // The setting is stored as 1 or 0 with 1 as default, so an unset value turns the
            // option on.
            dlg.HorizontalOpeningAngle = 1 == Program.Settings.getValue("ShowHorizontalOpeningAngle", 1);

            dlg.COMPorts = RHPorts.GetComPorts();
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                // Automatic scaling is stored as on when either automatic or fixed range is
                // chosen: automatic false with fixed range true still stores true.
                LineArrayApplication.Settings.LevelViewScaleAutomatically = dlg.LevelViewScaleAutomatically || dlg.LevelViewScaleFixedRange;
                LineArrayApplication.Settings.LevelViewScaleFixedRange = dlg.LevelViewScaleFixedRange;
                LineArrayApplication.Settings.LevelViewScaleFixedRangeRange = dlg.LevelViewFixedRangeRange;
                LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp = dlg.LevelViewFixedRangeRoundUp;
				LineArrayApplication.Settings.setScalingLevelView(dlg.LevelViewLowerLimit, dlg.LevelViewUpperLimit);
                LineArrayApplication.Settings.setScalingMapping(dlg.MappingLowerLimit, dlg.MappingUpperLimit);

                // Each chained assignment sets the side view and the stored setting to the same
                // dialog value.
                this.lineArrayApplication1.panelMainView.SideView.DrawLevelLines = LineArrayApplication.Settings.DrawLevelLines = dlg.DrawLevelLines;
                this.lineArrayApplication1.panelMainView.SideView.DrawGrid = LineArrayApplication.Settings.DrawGrid = dlg.DrawGrid;
                this.lineArrayApplication1.panelMainView.SideView.DrawAxis = LineArrayApplication.Settings.DrawAxis = dlg.DrawAxis;
                this.lineArrayApplication1.panelMainView.SideView.DrawFocalPoint = LineArrayApplication.Settings.DrawFocalPoint = dlg.DrawFocalPoint;
                this.lineArrayApplication1.panelMainView.SideView.DrawOpeningAngle = LineArrayApplication.Settings.DrawOpeningAngle = dlg.DrawOpeningAngle;
                this.lineArrayApplication1.panelMainView.SideView.DrawSteeringAngle = LineArrayApplication.Settings.DrawSteeringAngle = dlg.DrawSteeringAngle;

				SBTools.ShowThirds = dlg.ShowThirds;
				this.lineArrayApplication1.panelMappingSettings.updateComboboxes();

                Program.Settings.setValue("ShowHorizontalOpeningAngle", dlg.HorizontalOpeningAngle ? 1 : 0);

				LineArrayApplication.GlobalEarHeight = dlg.AudienceAreaEarHeight;
				// A change event with an empty property name is raised on the designer project
				// only while its tab is shown.
				if (tabControl1.SelectedTab == this.tabPageBeamWare1)
				{
					this.lineArrayApplication1.Project.RaiseSBPropertyChangedEvent("", null);
				}

                // Port settings are rewritten only when changed: PortCount plus three keys per
                // index, so two ports give "COM-Port[0]", "COM-Port[0].FirstID",
                // "COM-Port[0].LastID" and the same for [1]. The ports are then reinitialized and
                // the status labels rebuilt.
                if (dlg.COMPortsChanged)
                {
                    List<RHPorts> ports = dlg.COMPorts;
                    Program.Settings.setValue("PortCount", ports.Count);
                    for(int i=0; i < ports.Count; i++)
                    {
                        Program.Settings.setValue("COM-Port[" + i + "]", ports[i].Portname);
                        Program.Settings.setValue("COM-Port[" + i + "].FirstID", ports[i].FirstID);
                        Program.Settings.setValue("COM-Port[" + i + "].LastID", ports[i].LastID);
                    }
                    RHPorts.InitializePortsFromSettings(Program.Settings);
                    updateStatusLineFromRHPorts();
                }

				BeamWare1.SBTools.MetricUnits = dlg.MetricUnits;
                this.layoutControl1.Refresh();
			}
		}

		private void tabControl1_SelectedIndexChanged(object sender, EventArgs e)
		{
			updateViewMenuMerging();
		}

		private void tabControl1_Selected(object sender, TabControlEventArgs e)
		{
			// The other two tabs' contents are hidden before the selected tab's contents are
			// shown.
			if (tabControl1.SelectedTab.Equals(tabPageLayout))
			{
				lineArrayApplication1.hideContents();
				networkControl1.hideContents();
				layoutControl1.showContents();
			}
			else if (tabControl1.SelectedTab.Equals(tabPageNetwork))
			{
				lineArrayApplication1.hideContents();
				layoutControl1.hideContents();
				networkControl1.showContents();
			}
			else if (tabControl1.SelectedTab.Equals(tabPageBeamWare1))
			{
				layoutControl1.hideContents();
				networkControl1.hideContents();
				lineArrayApplication1.showContents();
			}
		}

		private void printToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Exports the project to an RTF file named by default after the project file, then
			// opens it with the program registered for the file type; if that fails, a box only
			// confirms the save.
			SaveFileDialog dlg = new SaveFileDialog();
			dlg.OverwritePrompt = true;
			dlg.DefaultExt = "rtf";
			dlg.Filter = "RTF Files (*.rtf)|*.rtf|All Files (*.*)|*.*";
			dlg.Title = "Save Print Version to RTF...";
			dlg.FileName = Path.GetFileNameWithoutExtension(project.Filename);
			DialogResult r = dlg.ShowDialog(this);
			if (r == DialogResult.OK)
			{
				BW2RTFExporter.SaveProjectAsRTF(dlg.FileName, project, this);
                try
                {
                    System.Diagnostics.Process.Start(dlg.FileName);
                }
                catch
                {
                    MessageBox.Show(this, string.Format("RTF File {0} saved.", dlg.FileName), "Finished", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                
                
			}
		}
        #endregion

        #endregion

        #region Properties and 'is'-Methods

		public static bool ResetLayoutFlag
		{
            // Static and read when the window closes. Setting it true shows a notice at once;
            // setting it false is silent.
            set
            {
                resetLayoutFlag = value;
                if (resetLayoutFlag)
                {
	         	    MessageBox.Show("Layout of ObveVan Beamware II will be reset to default values on next start of the program.", PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
			}
            get { return resetLayoutFlag; }
		}

		#endregion

		#region GUI-Werkzeuge, intermediate File Formats

        private void layoutPresetsToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
        {
			// Rebuilds the Layout Presets submenu on each opening from the image files in the
			// Bitmaps folder. Files named default.* are inserted at the front, so with several the
			// last one found comes first. Item 0, "No Bitmaps found", is kept and shown only when
			// the list is empty; older entries from index 1 on are removed.
			string bitmapDir = Application.StartupPath + "\\Bitmaps";
			List<FileInfo> bitmaps = new List<FileInfo>();
			if (Directory.Exists(bitmapDir))
			{
				DirectoryInfo dir = new DirectoryInfo(bitmapDir);
				FileInfo[] files = dir.GetFiles("*.*");
				for (int i = 0; i < files.Length; i++)
				{
					string ext = files[i].Extension.ToLower();
					if (ext == ".jpg" || ext == ".gif" || ext == ".bmp" || ext == ".jpeg" || ext == ".png")
					{
						if (files[i].Name.ToLower().StartsWith("default."))
						{
							bitmaps.Insert(0, files[i]);
						}
						else
						{
							bitmaps.Add(files[i]);
						}
					}
				}
			}

			noBitmapsFoundToolStripMenuItem.Visible = (bitmaps.Count == 0);
			while (layoutPresetsToolStripMenuItem.DropDownItems.Count > 1)
			{
				layoutPresetsToolStripMenuItem.DropDownItems.RemoveAt(1);
			}
			for (int i = 0; i < bitmaps.Count; i++)
			{
				ToolStripMenuItem m = new ToolStripMenuItem(bitmaps[i].Name);
				m.Tag = bitmaps[i];
				m.Click += new EventHandler(defaultBitmap_Click);
				layoutPresetsToolStripMenuItem.DropDownItems.Add(m);
			}
        }

        private void defaultBitmap_Click(object sender, EventArgs e)
        {
            // The FileInfo in the Tag gives the full path; load errors are reported by
            // LoadLayoutBitmap.
            SetLayoutBitmap(((FileInfo)((ToolStripMenuItem)sender).Tag).FullName);
        }

        private void helpToolStripMenuItem_DropDownOpening(object sender, EventArgs e)
        {
            // The help file name is the executable's name with .pdf and no folder, so File.Exists
            // and Process.Start resolve it against the current working directory; the item is
            // enabled only when the file exists there.
            string helpFile = Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".pdf";
            this.indexToolStripMenuItem.Tag = helpFile;
            this.indexToolStripMenuItem.Enabled = File.Exists(helpFile);
        }

        private void indexToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string filename = this.indexToolStripMenuItem.Tag.ToString();
            try
            {
                // Process.Start opens the PDF with its registered viewer; any failure shows a
                // message instead.
                Process.Start(filename);
            }
            catch
            {
                MessageBox.Show(this, "Error. Cannot open " + filename + ", please install Acrobat Reader.", LineArrayApplication.MESSAGEBOXTITLE);
            }
        }

        private void importArraysFromToolStripMenuItem_Click(object sender, EventArgs e)
        {
			// Adds the arrays and columns of one or more project files to the current project.
			// Each file is loaded into a temporary RHProject, and its columns are added before its
			// arrays. A duplicate column Identifier or array ID throws, which stops that file and
			// all later ones while earlier additions stay; if file 2's second column is a
			// duplicate, its first column remains and file 3 is not read.
			OpenFileDialog dlg = new OpenFileDialog();
			dlg.Title = "Import Arrays/Columns from...";
			dlg.Filter = openFileDialogProject.Filter;
			dlg.DefaultExt = openFileDialogProject.DefaultExt;
			dlg.Multiselect = true;
			if (dlg.ShowDialog(this) == DialogResult.OK)
			{
				this.Cursor = Cursors.WaitCursor;
				try
				{
					for (int i = 0; i < dlg.FileNames.Length; i++)
					{
                        FileStream stream = new FileStream(dlg.FileNames[i], FileMode.Open, FileAccess.Read);
                        BinaryReader reader = new BinaryReader(stream);
                        string file = reader.ReadString();
                        reader.Close();
                        stream.Close();
                        SBProperties props = new SBProperties();
                        props.loadFromString(file);

						RHProject tempProject = new RHProject();
						tempProject.loadArraysAndColumns(props, "Project");
						for (int j = 0; j < tempProject.ColumnCount; j++)
						{
							if (project.getColumn(tempProject.getColumn(j).Identifier) != null)
							{
								throw new Exception("Duplicate Column-ID " + tempProject.getColumn(j).IdentifierStr + " found in file " + Path.GetFileName(dlg.FileNames[i]) + "!");
							}
							else
							{
								this.project.addColumn(tempProject.getColumn(j));
							}
						}
						for (int j = 0; j < tempProject.ArrayCount; j++)
						{
							if (project.getArray(tempProject.getArray(j).ID) != null)
							{
								throw new Exception("Duplicate Array-ID found in file " + Path.GetFileName(dlg.FileNames[i]) + "!");
							}
							else
							{
								this.project.addArray(tempProject.getArray(j));
							}
						}
					}
				}
				catch (Exception ex)
				{
					this.Cursor = Cursors.Default;
					MessageBox.Show(this, "Error loading the BeamWare II Project.\nMessage: " + ex.Message, PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);
				}
				this.Cursor = Cursors.Default;
			}
        }

		#endregion

		#region Windows-Formular-Designercode

		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// Disposes the components container and with it the components created against it,
			// here the image list and the context menu, before the base form disposes.
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}


		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormBeamWare2));
			this.statusStrip1 = new System.Windows.Forms.StatusStrip();
			this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
			this.imageListTabpages = new System.Windows.Forms.ImageList(this.components);
			this.openFileDialogBitmap = new System.Windows.Forms.OpenFileDialog();
			this.toolStripContainer1 = new System.Windows.Forms.ToolStripContainer();
			this.tabControl1 = new System.Windows.Forms.TabControl();
			this.tabPageLayout = new System.Windows.Forms.TabPage();
			this.panelLayout = new System.Windows.Forms.Panel();
			this.layoutControl1 = new BeamWare2.LayoutControl.LayoutControl();
			this.contextMenuStripLayoutControl = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.toolStripMenuItemIconPosition = new System.Windows.Forms.ToolStripSeparator();
			this.toolStripMenuItemLC_edit = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_remove = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItem9 = new System.Windows.Forms.ToolStripSeparator();
			this.testToneToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
			this.toolStripMenuItemLC_AddArray = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddIC8 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddIC16 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddIC24 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddIC32 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
			this.toolStripMenuItemLC_AddIC168 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddIC3216 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
			this.toolStripMenuItemLC_AddICLive8 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripMenuItemLC_AddICLive16 = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator9 = new System.Windows.Forms.ToolStripSeparator();
			this.designByBW1ToolStripContextMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.tabPageBeamWare1 = new System.Windows.Forms.TabPage();
			this.lineArrayApplication1 = new BeamWare1.LineArrayApplication();
			this.tabPageNetwork = new System.Windows.Forms.TabPage();
			this.panelNetwork = new System.Windows.Forms.Panel();
			this.networkControl1 = new BeamWare2.NetworkControl.NetworkControl();
            this.toolBarToolStrip = new System.Windows.Forms.ToolStrip();
            this.toolStripButtonNewProject = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonOpenProject = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonSaveProject = new System.Windows.Forms.ToolStripButton();
            this.separator11 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButtonReadNetwork = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonWriteNetwork = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripSplitButtonNewArray = new System.Windows.Forms.ToolStripSplitButton();
            this.iC8ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.iC16ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.iC24ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.iC32ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem11 = new System.Windows.Forms.ToolStripSeparator();
            this.iC168ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.iC3216ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.iCLive8ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.iCLive16ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem12 = new System.Windows.Forms.ToolStripSeparator();
            this.designByArrayPropertiesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripButton5 = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButton6 = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripLabel1 = new System.Windows.Forms.ToolStripLabel();
            this.menuStripMain = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.emptyProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.openProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator1 = new System.Windows.Forms.ToolStripSeparator();
            this.saveProjectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.saveProjectAsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator2 = new System.Windows.Forms.ToolStripSeparator();
            this.printToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator3 = new System.Windows.Forms.ToolStripSeparator();
            this.optionsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator4 = new System.Windows.Forms.ToolStripSeparator();
            this.mruMenuItemToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator9 = new System.Windows.Forms.ToolStripSeparator();
            this.exitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.projectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importLayoutBitmapToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.layoutPresetsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.noBitmapsFoundToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator7 = new System.Windows.Forms.ToolStripSeparator();
            this.addArrayToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addIC8ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addIC16ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addIC24ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addIC32ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator5 = new System.Windows.Forms.ToolStripSeparator();
            this.addIC168ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addIC3216ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator6 = new System.Windows.Forms.ToolStripSeparator();
            this.addICLive8ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.addICLive16ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
            this.designByBW1ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.editArrayToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.listOfAvailableArraysOpensBeamwaretabToolStripMenuItem = new System.Windows.Forms.ToolStripSeparator();
            this.removeArrayToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.listOfAvailableArraysToolStripMenuItem = new System.Windows.Forms.ToolStripSeparator();
            this.networkToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.readNetworkToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.updateAllArraysToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.prepareForCanvasToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.viewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.indexToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.separator8 = new System.Windows.Forms.ToolStripSeparator();
            this.aboutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.saveFileDialogProject = new System.Windows.Forms.SaveFileDialog();
            this.openFileDialogProject = new System.Windows.Forms.OpenFileDialog();
            this.statusStrip1.SuspendLayout();
            this.toolStripContainer1.ContentPanel.SuspendLayout();
            this.toolStripContainer1.TopToolStripPanel.SuspendLayout();
            this.toolStripContainer1.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPageLayout.SuspendLayout();
            this.panelLayout.SuspendLayout();
            this.contextMenuStripLayoutControl.SuspendLayout();
            this.tabPageBeamWare1.SuspendLayout();
            this.tabPageNetwork.SuspendLayout();
            this.panelNetwork.SuspendLayout();
            this.toolBarToolStrip.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.menuStripMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1});
            this.statusStrip1.Location = new System.Drawing.Point(0, 620);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(902, 22);
            this.statusStrip1.TabIndex = 3;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // toolStripStatusLabel1
            // 
            this.toolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(887, 17);
            this.toolStripStatusLabel1.Spring = true;
            this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // imageListTabpages
            // 
            this.imageListTabpages.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListTabpages.ImageStream")));
            this.imageListTabpages.TransparentColor = System.Drawing.Color.Transparent;
            this.imageListTabpages.Images.SetKeyName(0, "layout6.gif");
            this.imageListTabpages.Images.SetKeyName(1, "arrayproperties.gif");
            this.imageListTabpages.Images.SetKeyName(2, "network2.gif");
            // 
            // openFileDialogBitmap
            // 
            this.openFileDialogBitmap.Filter = "Image Files (*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG|All files (*.*)|*.*";
            this.openFileDialogBitmap.Title = "Import Layout Bitmap...";
            // 
            // toolStripContainer1
            // 
            // 
            // toolStripContainer1.ContentPanel
            // 
            this.toolStripContainer1.ContentPanel.AutoScroll = true;
            this.toolStripContainer1.ContentPanel.Controls.Add(this.tabControl1);
            this.toolStripContainer1.ContentPanel.Size = new System.Drawing.Size(902, 544);
            this.toolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.toolStripContainer1.Location = new System.Drawing.Point(0, 24);
            this.toolStripContainer1.Name = "toolStripContainer1";
            this.toolStripContainer1.Size = new System.Drawing.Size(902, 596);
            this.toolStripContainer1.TabIndex = 4;
            this.toolStripContainer1.Text = "toolStripContainer1";
            // 
            // toolStripContainer1.TopToolStripPanel
            // 
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.toolBarToolStrip);
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.toolStrip1);
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPageLayout);
            this.tabControl1.Controls.Add(this.tabPageBeamWare1);
            this.tabControl1.Controls.Add(this.tabPageNetwork);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.ImageList = this.imageListTabpages;
            this.tabControl1.ItemSize = new System.Drawing.Size(200, 30);
            this.tabControl1.Location = new System.Drawing.Point(0, 0);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(902, 544);
            this.tabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed;
            this.tabControl1.TabIndex = 3;
            this.tabControl1.Selecting += new System.Windows.Forms.TabControlCancelEventHandler(this.tabControl1_Selecting);
            this.tabControl1.Selected += new System.Windows.Forms.TabControlEventHandler(this.tabControl1_Selected);
            this.tabControl1.Deselecting += new System.Windows.Forms.TabControlCancelEventHandler(this.tabControl1_Deselecting);
            this.tabControl1.SelectedIndexChanged += new System.EventHandler(this.tabControl1_SelectedIndexChanged);
            // 
            // tabPageLayout
            // 
            this.tabPageLayout.Controls.Add(this.panelLayout);
            this.tabPageLayout.ImageIndex = 0;
            this.tabPageLayout.Location = new System.Drawing.Point(4, 34);
            this.tabPageLayout.Name = "tabPageLayout";
            this.tabPageLayout.Size = new System.Drawing.Size(894, 506);
            this.tabPageLayout.TabIndex = 2;
            this.tabPageLayout.Text = "Layout";
            this.tabPageLayout.UseVisualStyleBackColor = true;
            // 
            // panelLayout
            // 
            this.panelLayout.Controls.Add(this.layoutControl1);
            this.panelLayout.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelLayout.Location = new System.Drawing.Point(0, 0);
            this.panelLayout.Name = "panelLayout";
            this.panelLayout.Size = new System.Drawing.Size(894, 506);
            this.panelLayout.TabIndex = 5;
            // 
            // layoutControl1
            // 
            this.layoutControl1.ContextMenuStripArrays = this.contextMenuStripLayoutControl;
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.Project = null;
            this.layoutControl1.Size = new System.Drawing.Size(894, 506);
            this.layoutControl1.TabIndex = 2;
            // 
            // contextMenuStripLayoutControl
            // 
            this.contextMenuStripLayoutControl.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItemIconPosition,
            this.toolStripMenuItemLC_edit,
            this.toolStripMenuItemLC_remove,
            this.toolStripMenuItem9,
            this.testToneToolStripMenuItem,
            this.toolStripSeparator3,
            this.toolStripMenuItemLC_AddArray});
            this.contextMenuStripLayoutControl.Name = "contextMenuStripArray";
            this.contextMenuStripLayoutControl.Size = new System.Drawing.Size(149, 110);
            this.contextMenuStripLayoutControl.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripLayoutControl_Opening);
            // 
            // toolStripMenuItemIconPosition
            // 
            this.toolStripMenuItemIconPosition.Name = "toolStripMenuItemIconPosition";
            this.toolStripMenuItemIconPosition.Size = new System.Drawing.Size(145, 6);
            this.toolStripMenuItemIconPosition.Visible = false;
            // 
            // toolStripMenuItemLC_edit
            // 
            this.toolStripMenuItemLC_edit.DoubleClickEnabled = true;
            this.toolStripMenuItemLC_edit.Name = "toolStripMenuItemLC_edit";
            this.toolStripMenuItemLC_edit.Size = new System.Drawing.Size(148, 22);
            this.toolStripMenuItemLC_edit.Text = "&Edit Array";
            this.toolStripMenuItemLC_edit.Click += new System.EventHandler(this.toolStripMenuItemLC_edit_Click);
            // 
            // toolStripMenuItemLC_remove
            // 
            this.toolStripMenuItemLC_remove.Name = "toolStripMenuItemLC_remove";
            this.toolStripMenuItemLC_remove.Size = new System.Drawing.Size(148, 22);
            this.toolStripMenuItemLC_remove.Text = "&Remove Array";
            this.toolStripMenuItemLC_remove.Click += new System.EventHandler(this.toolStripMenuItemLC_remove_Click);
            // 
            // toolStripMenuItem9
            // 
            this.toolStripMenuItem9.Name = "toolStripMenuItem9";
            this.toolStripMenuItem9.Size = new System.Drawing.Size(145, 6);
            // 
            // testToneToolStripMenuItem
            // 
            this.testToneToolStripMenuItem.Name = "testToneToolStripMenuItem";
            this.testToneToolStripMenuItem.Size = new System.Drawing.Size(148, 22);
            this.testToneToolStripMenuItem.Text = "&Test Tone";
            this.testToneToolStripMenuItem.Click += new System.EventHandler(this.testToneToolStripMenuItem_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(145, 6);
            // 
            // toolStripMenuItemLC_AddArray
            // 
            this.toolStripMenuItemLC_AddArray.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItemLC_AddIC8,
            this.toolStripMenuItemLC_AddIC16,
            this.toolStripMenuItemLC_AddIC24,
            this.toolStripMenuItemLC_AddIC32,
            this.toolStripSeparator5,
            this.toolStripMenuItemLC_AddIC168,
            this.toolStripMenuItemLC_AddIC3216,
            this.toolStripSeparator6,
            this.toolStripMenuItemLC_AddICLive8,
            this.toolStripMenuItemLC_AddICLive16,
            this.toolStripSeparator9,
            this.designByBW1ToolStripContextMenuItem});
            this.toolStripMenuItemLC_AddArray.Name = "toolStripMenuItemLC_AddArray";
            this.toolStripMenuItemLC_AddArray.Size = new System.Drawing.Size(148, 22);
            this.toolStripMenuItemLC_AddArray.Text = "&Add Array";
            // 
            // toolStripMenuItemLC_AddIC8
            // 
            this.toolStripMenuItemLC_AddIC8.Name = "toolStripMenuItemLC_AddIC8";
            this.toolStripMenuItemLC_AddIC8.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC8.Text = "IC&8";
            this.toolStripMenuItemLC_AddIC8.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddIC16
            // 
            this.toolStripMenuItemLC_AddIC16.Name = "toolStripMenuItemLC_AddIC16";
            this.toolStripMenuItemLC_AddIC16.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC16.Text = "IC&16";
            this.toolStripMenuItemLC_AddIC16.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddIC24
            // 
            this.toolStripMenuItemLC_AddIC24.Name = "toolStripMenuItemLC_AddIC24";
            this.toolStripMenuItemLC_AddIC24.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC24.Text = "IC&24";
            this.toolStripMenuItemLC_AddIC24.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddIC32
            // 
            this.toolStripMenuItemLC_AddIC32.Name = "toolStripMenuItemLC_AddIC32";
            this.toolStripMenuItemLC_AddIC32.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC32.Text = "IC&32";
            this.toolStripMenuItemLC_AddIC32.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripSeparator5
            // 
            this.toolStripSeparator5.Name = "toolStripSeparator5";
            this.toolStripSeparator5.Size = new System.Drawing.Size(210, 6);
            this.toolStripSeparator5.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddIC168
            // 
            this.toolStripMenuItemLC_AddIC168.Name = "toolStripMenuItemLC_AddIC168";
            this.toolStripMenuItemLC_AddIC168.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC168.Text = "IC1&6/8";
            this.toolStripMenuItemLC_AddIC168.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddIC3216
            // 
            this.toolStripMenuItemLC_AddIC3216.Name = "toolStripMenuItemLC_AddIC3216";
            this.toolStripMenuItemLC_AddIC3216.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddIC3216.Text = "&IC32/16";
            this.toolStripMenuItemLC_AddIC3216.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            this.toolStripSeparator6.Size = new System.Drawing.Size(210, 6);
            // 
            // toolStripMenuItemLC_AddICLive8
            // 
            this.toolStripMenuItemLC_AddICLive8.Name = "toolStripMenuItemLC_AddICLive8";
            this.toolStripMenuItemLC_AddICLive8.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddICLive8.Text = "ICLive";
            this.toolStripMenuItemLC_AddICLive8.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItemLC_AddICLive16
            // 
            this.toolStripMenuItemLC_AddICLive16.Name = "toolStripMenuItemLC_AddICLive16";
            this.toolStripMenuItemLC_AddICLive16.Size = new System.Drawing.Size(213, 22);
            this.toolStripMenuItemLC_AddICLive16.Text = "ICLive Dual";
            this.toolStripMenuItemLC_AddICLive16.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripSeparator9
            // 
            this.toolStripSeparator9.Name = "toolStripSeparator9";
            this.toolStripSeparator9.Size = new System.Drawing.Size(210, 6);
            // 
            // designByBW1ToolStripContextMenuItem
            // 
            this.designByBW1ToolStripContextMenuItem.Name = "designByBW1ToolStripContextMenuItem";
            this.designByBW1ToolStripContextMenuItem.Size = new System.Drawing.Size(213, 22);
            this.designByBW1ToolStripContextMenuItem.Text = "&Design by Array Properties";
            this.designByBW1ToolStripContextMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // tabPageBeamWare1
            // 
            this.tabPageBeamWare1.Controls.Add(this.lineArrayApplication1);
            this.tabPageBeamWare1.ImageIndex = 1;
            this.tabPageBeamWare1.Location = new System.Drawing.Point(4, 34);
            this.tabPageBeamWare1.Name = "tabPageBeamWare1";
            this.tabPageBeamWare1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPageBeamWare1.Size = new System.Drawing.Size(894, 506);
            this.tabPageBeamWare1.TabIndex = 0;
            this.tabPageBeamWare1.Text = "Array Properties";
            this.tabPageBeamWare1.UseVisualStyleBackColor = true;
            // 
            // lineArrayApplication1
            // 
            this.lineArrayApplication1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lineArrayApplication1.Font = new System.Drawing.Font("Microsoft Sans Serif", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lineArrayApplication1.IsFixedArrayType = true;
            this.lineArrayApplication1.Location = new System.Drawing.Point(3, 3);
            this.lineArrayApplication1.MinimumSize = new System.Drawing.Size(600, 400);
            this.lineArrayApplication1.Name = "lineArrayApplication1";
            this.lineArrayApplication1.ProjectFileName = "New RH-BeamWare Project.rhb";
            this.lineArrayApplication1.Size = new System.Drawing.Size(888, 500);
            this.lineArrayApplication1.TabIndex = 0;
            // 
            // tabPageNetwork
            // 
            this.tabPageNetwork.Controls.Add(this.panelNetwork);
            this.tabPageNetwork.ImageKey = "network2.gif";
            this.tabPageNetwork.Location = new System.Drawing.Point(4, 34);
            this.tabPageNetwork.Name = "tabPageNetwork";
            this.tabPageNetwork.Size = new System.Drawing.Size(894, 506);
            this.tabPageNetwork.TabIndex = 3;
            this.tabPageNetwork.Text = "Network";
            this.tabPageNetwork.UseVisualStyleBackColor = true;
            // 
            // panelNetwork
            // 
            this.panelNetwork.Controls.Add(this.networkControl1);
            this.panelNetwork.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelNetwork.Location = new System.Drawing.Point(0, 0);
            this.panelNetwork.Name = "panelNetwork";
            this.panelNetwork.Size = new System.Drawing.Size(894, 506);
            this.panelNetwork.TabIndex = 1;
            // 
            // networkControl1
            // 
            this.networkControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.networkControl1.Location = new System.Drawing.Point(0, 0);
            this.networkControl1.Name = "networkControl1";
            this.networkControl1.Project = null;
            this.networkControl1.Size = new System.Drawing.Size(894, 506);
            this.networkControl1.TabIndex = 0;
            // 
            // toolBarToolStrip
            // 
            this.toolBarToolStrip.Dock = System.Windows.Forms.DockStyle.None;
            this.toolBarToolStrip.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.toolBarToolStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripButtonNewProject,
            this.toolStripButtonOpenProject,
            this.toolStripButtonSaveProject,
            this.separator11,
            this.toolStripButtonReadNetwork,
            this.toolStripButtonWriteNetwork,
            this.toolStripSeparator7,
            this.toolStripSplitButtonNewArray});
            this.toolBarToolStrip.Location = new System.Drawing.Point(3, 0);
            this.toolBarToolStrip.Name = "toolBarToolStrip";
            this.toolBarToolStrip.Size = new System.Drawing.Size(534, 52);
            this.toolBarToolStrip.TabIndex = 5;
            this.toolBarToolStrip.Text = "toolStrip2";
            // 
            // toolStripButtonNewProject
            // 
            this.toolStripButtonNewProject.AutoSize = false;
            this.toolStripButtonNewProject.Image = global::BeamWare2.Properties.Resources.new_project;
            this.toolStripButtonNewProject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripButtonNewProject.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonNewProject.Name = "toolStripButtonNewProject";
            this.toolStripButtonNewProject.Size = new System.Drawing.Size(80, 49);
            this.toolStripButtonNewProject.Text = "New Project";
            this.toolStripButtonNewProject.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButtonNewProject.Click += new System.EventHandler(this.emptyProjectToolStripMenuItem_Click);
            // 
            // toolStripButtonOpenProject
            // 
            this.toolStripButtonOpenProject.AutoSize = false;
            this.toolStripButtonOpenProject.Image = global::BeamWare2.Properties.Resources.open_project;
            this.toolStripButtonOpenProject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripButtonOpenProject.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonOpenProject.Name = "toolStripButtonOpenProject";
            this.toolStripButtonOpenProject.Size = new System.Drawing.Size(80, 49);
            this.toolStripButtonOpenProject.Text = "Open Project";
            this.toolStripButtonOpenProject.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButtonOpenProject.Click += new System.EventHandler(this.openProjectToolStripMenuItem_Click);
            // 
            // toolStripButtonSaveProject
            // 
            this.toolStripButtonSaveProject.AutoSize = false;
            this.toolStripButtonSaveProject.Image = global::BeamWare2.Properties.Resources.save_project;
            this.toolStripButtonSaveProject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripButtonSaveProject.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonSaveProject.Name = "toolStripButtonSaveProject";
            this.toolStripButtonSaveProject.Size = new System.Drawing.Size(80, 49);
            this.toolStripButtonSaveProject.Text = "Save Project";
            this.toolStripButtonSaveProject.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButtonSaveProject.Click += new System.EventHandler(this.saveProjectToolStripMenuItem_Click);
            // 
            // separator11
            // 
            this.separator11.Name = "separator11";
            this.separator11.Size = new System.Drawing.Size(6, 52);
            // 
            // toolStripButtonReadNetwork
            // 
            this.toolStripButtonReadNetwork.AutoSize = false;
            this.toolStripButtonReadNetwork.Image = global::BeamWare2.Properties.Resources.scannetwork2;
            this.toolStripButtonReadNetwork.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripButtonReadNetwork.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonReadNetwork.Name = "toolStripButtonReadNetwork";
            this.toolStripButtonReadNetwork.Size = new System.Drawing.Size(90, 49);
            this.toolStripButtonReadNetwork.Text = "Scan Network";
            this.toolStripButtonReadNetwork.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButtonReadNetwork.Click += new System.EventHandler(this.readNetworkToolStripMenuItem_Click);
            // 
            // toolStripButtonWriteNetwork
            // 
            this.toolStripButtonWriteNetwork.AutoSize = false;
            this.toolStripButtonWriteNetwork.Image = global::BeamWare2.Properties.Resources.writenetwork4;
            this.toolStripButtonWriteNetwork.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripButtonWriteNetwork.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonWriteNetwork.Name = "toolStripButtonWriteNetwork";
            this.toolStripButtonWriteNetwork.Size = new System.Drawing.Size(90, 49);
            this.toolStripButtonWriteNetwork.Text = "Write To Network";
            this.toolStripButtonWriteNetwork.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripButtonWriteNetwork.Click += new System.EventHandler(this.toolStripButtonWriteNetwork_Click);
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            this.toolStripSeparator7.Size = new System.Drawing.Size(6, 52);
            // 
            // toolStripSplitButtonNewArray
            // 
            this.toolStripSplitButtonNewArray.AutoSize = false;
            this.toolStripSplitButtonNewArray.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.iC8ToolStripMenuItem,
            this.iC16ToolStripMenuItem,
            this.iC24ToolStripMenuItem,
            this.iC32ToolStripMenuItem,
            this.toolStripMenuItem11,
            this.iC168ToolStripMenuItem,
            this.iC3216ToolStripMenuItem,
            this.toolStripSeparator4,
            this.iCLive8ToolStripMenuItem,
            this.iCLive16ToolStripMenuItem,
            this.toolStripMenuItem12,
            this.designByArrayPropertiesToolStripMenuItem});
            this.toolStripSplitButtonNewArray.Image = global::BeamWare2.Properties.Resources.newarray;
            this.toolStripSplitButtonNewArray.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None;
            this.toolStripSplitButtonNewArray.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripSplitButtonNewArray.Name = "toolStripSplitButtonNewArray";
            this.toolStripSplitButtonNewArray.Size = new System.Drawing.Size(90, 49);
            this.toolStripSplitButtonNewArray.Text = "New Array";
            this.toolStripSplitButtonNewArray.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.toolStripSplitButtonNewArray.ButtonClick += new System.EventHandler(this.addArray_Clicked);
            // 
            // iC8ToolStripMenuItem
            // 
            this.iC8ToolStripMenuItem.Name = "iC8ToolStripMenuItem";
            this.iC8ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC8ToolStripMenuItem.Text = "IC&8";
            this.iC8ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // iC16ToolStripMenuItem
            // 
            this.iC16ToolStripMenuItem.Name = "iC16ToolStripMenuItem";
            this.iC16ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC16ToolStripMenuItem.Text = "IC&16";
            this.iC16ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // iC24ToolStripMenuItem
            // 
            this.iC24ToolStripMenuItem.Name = "iC24ToolStripMenuItem";
            this.iC24ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC24ToolStripMenuItem.Text = "IC&24";
            this.iC24ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // iC32ToolStripMenuItem
            // 
            this.iC32ToolStripMenuItem.Name = "iC32ToolStripMenuItem";
            this.iC32ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC32ToolStripMenuItem.Text = "IC&32";
            this.iC32ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItem11
            // 
            this.toolStripMenuItem11.Name = "toolStripMenuItem11";
            this.toolStripMenuItem11.Size = new System.Drawing.Size(200, 6);
            // 
            // iC168ToolStripMenuItem
            // 
            this.iC168ToolStripMenuItem.Name = "iC168ToolStripMenuItem";
            this.iC168ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC168ToolStripMenuItem.Text = "IC1&6/8";
            this.iC168ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // iC3216ToolStripMenuItem
            // 
            this.iC3216ToolStripMenuItem.Name = "iC3216ToolStripMenuItem";
            this.iC3216ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iC3216ToolStripMenuItem.Text = "&IC32/16";
            this.iC3216ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(200, 6);
            // 
            // iCLive8ToolStripMenuItem
            // 
            this.iCLive8ToolStripMenuItem.Name = "iCLive8ToolStripMenuItem";
            this.iCLive8ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iCLive8ToolStripMenuItem.Text = "IC&Live";
            this.iCLive8ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // iCLive16ToolStripMenuItem
            // 
            this.iCLive16ToolStripMenuItem.Name = "iCLive16ToolStripMenuItem";
            this.iCLive16ToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.iCLive16ToolStripMenuItem.Text = "ICLi&ve Dual";
            this.iCLive16ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripMenuItem12
            // 
            this.toolStripMenuItem12.Name = "toolStripMenuItem12";
            this.toolStripMenuItem12.Size = new System.Drawing.Size(200, 6);
            // 
            // designByArrayPropertiesToolStripMenuItem
            // 
            this.designByArrayPropertiesToolStripMenuItem.Name = "designByArrayPropertiesToolStripMenuItem";
            this.designByArrayPropertiesToolStripMenuItem.Size = new System.Drawing.Size(203, 22);
            this.designByArrayPropertiesToolStripMenuItem.Text = "&Design by Array Properties";
            this.designByArrayPropertiesToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStrip1
            // 
            this.toolStrip1.Dock = System.Windows.Forms.DockStyle.None;
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripButton5,
            this.toolStripSeparator1,
            this.toolStripButton6,
            this.toolStripSeparator2,
            this.toolStripLabel1});
            this.toolStrip1.Location = new System.Drawing.Point(6, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(159, 25);
            this.toolStrip1.TabIndex = 2;
            this.toolStrip1.Visible = false;
            // 
            // toolStripButton5
            // 
            this.toolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButton5.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButton5.Image")));
            this.toolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButton5.Name = "toolStripButton5";
            this.toolStripButton5.Size = new System.Drawing.Size(23, 22);
            this.toolStripButton5.Text = "toolStripButton5";
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripButton6
            // 
            this.toolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButton6.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButton6.Image")));
            this.toolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButton6.Name = "toolStripButton6";
            this.toolStripButton6.Size = new System.Drawing.Size(23, 22);
            this.toolStripButton6.Text = "toolStripButton6";
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Name = "toolStripLabel1";
            this.toolStripLabel1.Size = new System.Drawing.Size(89, 22);
            this.toolStripLabel1.Text = "Icon-Toolbar(?)";
            // 
            // menuStripMain
            // 
            this.menuStripMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.projectToolStripMenuItem,
            this.networkToolStripMenuItem,
            this.viewToolStripMenuItem,
            this.helpToolStripMenuItem});
            this.menuStripMain.Location = new System.Drawing.Point(0, 0);
            this.menuStripMain.Name = "menuStripMain";
            this.menuStripMain.Size = new System.Drawing.Size(902, 24);
            this.menuStripMain.TabIndex = 1;
            this.menuStripMain.Text = "menuStrip1";
            // 
            // fileToolStripMenuItem
            // 
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.emptyProjectToolStripMenuItem,
            this.openProjectToolStripMenuItem,
            this.separator1,
            this.saveProjectToolStripMenuItem,
            this.saveProjectAsToolStripMenuItem,
            this.separator2,
            this.printToolStripMenuItem,
            this.separator3,
            this.optionsToolStripMenuItem,
            this.separator4,
            this.mruMenuItemToolStripMenuItem,
            this.separator9,
            this.exitToolStripMenuItem});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            this.fileToolStripMenuItem.Text = "&File";
            // 
            // emptyProjectToolStripMenuItem
            // 
            this.emptyProjectToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.new_project;
            this.emptyProjectToolStripMenuItem.Name = "emptyProjectToolStripMenuItem";
            this.emptyProjectToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
            this.emptyProjectToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.emptyProjectToolStripMenuItem.Text = "&New Project";
            this.emptyProjectToolStripMenuItem.Click += new System.EventHandler(this.emptyProjectToolStripMenuItem_Click);
            // 
            // openProjectToolStripMenuItem
            // 
            this.openProjectToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.open_project;
            this.openProjectToolStripMenuItem.Name = "openProjectToolStripMenuItem";
            this.openProjectToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.openProjectToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.openProjectToolStripMenuItem.Text = "&Open Project ...";
            this.openProjectToolStripMenuItem.Click += new System.EventHandler(this.openProjectToolStripMenuItem_Click);
            // 
            // separator1
            // 
            this.separator1.Name = "separator1";
            this.separator1.Size = new System.Drawing.Size(225, 6);
            // 
            // saveProjectToolStripMenuItem
            // 
            this.saveProjectToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.save_project;
            this.saveProjectToolStripMenuItem.Name = "saveProjectToolStripMenuItem";
            this.saveProjectToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S)));
            this.saveProjectToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.saveProjectToolStripMenuItem.Text = "&Save Project";
            this.saveProjectToolStripMenuItem.Click += new System.EventHandler(this.saveProjectToolStripMenuItem_Click);
            // 
            // saveProjectAsToolStripMenuItem
            // 
            this.saveProjectAsToolStripMenuItem.Name = "saveProjectAsToolStripMenuItem";
            this.saveProjectAsToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.saveProjectAsToolStripMenuItem.Text = "Save Project &As ...";
            this.saveProjectAsToolStripMenuItem.Click += new System.EventHandler(this.saveProjectAsToolStripMenuItem_Click);
            // 
            // separator2
            // 
            this.separator2.Name = "separator2";
            this.separator2.Size = new System.Drawing.Size(225, 6);
            // 
            // printToolStripMenuItem
            // 
            this.printToolStripMenuItem.Name = "printToolStripMenuItem";
            this.printToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P)));
            this.printToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.printToolStripMenuItem.Text = "Create &Print Version...";
            this.printToolStripMenuItem.Click += new System.EventHandler(this.printToolStripMenuItem_Click);
            // 
            // separator3
            // 
            this.separator3.Name = "separator3";
            this.separator3.Size = new System.Drawing.Size(225, 6);
            // 
            // optionsToolStripMenuItem
            // 
            this.optionsToolStripMenuItem.Name = "optionsToolStripMenuItem";
            this.optionsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9;
            this.optionsToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.optionsToolStripMenuItem.Text = "&Options ...";
            this.optionsToolStripMenuItem.Click += new System.EventHandler(this.optionsToolStripMenuItem_Click);
            // 
            // separator4
            // 
            this.separator4.Name = "separator4";
            this.separator4.Size = new System.Drawing.Size(225, 6);
            // 
            // mruMenuItemToolStripMenuItem
            // 
            this.mruMenuItemToolStripMenuItem.Name = "mruMenuItemToolStripMenuItem";
            this.mruMenuItemToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.mruMenuItemToolStripMenuItem.Text = "Recent Projects";
            // 
            // separator9
            // 
            this.separator9.Name = "separator9";
            this.separator9.Size = new System.Drawing.Size(225, 6);
            // 
            // exitToolStripMenuItem
            // 
            this.exitToolStripMenuItem.Name = "exitToolStripMenuItem";
            this.exitToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Alt | System.Windows.Forms.Keys.F4)));
            this.exitToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.exitToolStripMenuItem.Text = "&Exit";
            this.exitToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
            // 
            // projectToolStripMenuItem
            // 
            this.projectToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.importLayoutBitmapToolStripMenuItem,
            this.layoutPresetsToolStripMenuItem,
            this.separator7,
            this.addArrayToolStripMenuItem,
            this.editArrayToolStripMenuItem,
            this.removeArrayToolStripMenuItem});
            this.projectToolStripMenuItem.Name = "projectToolStripMenuItem";
            this.projectToolStripMenuItem.Size = new System.Drawing.Size(56, 20);
            this.projectToolStripMenuItem.Text = "&Project";
            this.projectToolStripMenuItem.DropDownOpening += new System.EventHandler(this.projectToolStripMenuItem_DropDownOpening);
            // 
            // importLayoutBitmapToolStripMenuItem
            // 
            this.importLayoutBitmapToolStripMenuItem.Name = "importLayoutBitmapToolStripMenuItem";
            this.importLayoutBitmapToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
            this.importLayoutBitmapToolStripMenuItem.Text = "&Import Layout Bitmap ...";
            this.importLayoutBitmapToolStripMenuItem.Click += new System.EventHandler(this.importLayoutBitmapToolStripMenuItem_Click);
            // 
            // layoutPresetsToolStripMenuItem
            // 
            this.layoutPresetsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.noBitmapsFoundToolStripMenuItem});
            this.layoutPresetsToolStripMenuItem.Name = "layoutPresetsToolStripMenuItem";
            this.layoutPresetsToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
            this.layoutPresetsToolStripMenuItem.Text = "&Layout Presets";
            this.layoutPresetsToolStripMenuItem.DropDownOpening += new System.EventHandler(this.layoutPresetsToolStripMenuItem_DropDownOpening);
            // 
            // noBitmapsFoundToolStripMenuItem
            // 
            this.noBitmapsFoundToolStripMenuItem.Enabled = false;
            this.noBitmapsFoundToolStripMenuItem.Name = "noBitmapsFoundToolStripMenuItem";
            this.noBitmapsFoundToolStripMenuItem.Size = new System.Drawing.Size(171, 22);
            this.noBitmapsFoundToolStripMenuItem.Text = "No Bitmaps found";
            // 
            // separator7
            // 
            this.separator7.Name = "separator7";
            this.separator7.Size = new System.Drawing.Size(199, 6);
            // 
            // addArrayToolStripMenuItem
            // 
            this.addArrayToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.addIC8ToolStripMenuItem,
            this.addIC16ToolStripMenuItem,
            this.addIC24ToolStripMenuItem,
            this.addIC32ToolStripMenuItem,
            this.separator5,
            this.addIC168ToolStripMenuItem,
            this.addIC3216ToolStripMenuItem,
            this.separator6,
            this.addICLive8ToolStripMenuItem,
            this.addICLive16ToolStripMenuItem,
            this.toolStripSeparator8,
            this.designByBW1ToolStripMenuItem});
            this.addArrayToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.newarray;
            this.addArrayToolStripMenuItem.Name = "addArrayToolStripMenuItem";
            this.addArrayToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
            this.addArrayToolStripMenuItem.Text = "&Add Array";
            // 
            // addIC8ToolStripMenuItem
            // 
            this.addIC8ToolStripMenuItem.Name = "addIC8ToolStripMenuItem";
            this.addIC8ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC8ToolStripMenuItem.Text = "IC&8";
            this.addIC8ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // addIC16ToolStripMenuItem
            // 
            this.addIC16ToolStripMenuItem.Name = "addIC16ToolStripMenuItem";
            this.addIC16ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC16ToolStripMenuItem.Text = "IC&16";
            this.addIC16ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // addIC24ToolStripMenuItem
            // 
            this.addIC24ToolStripMenuItem.Name = "addIC24ToolStripMenuItem";
            this.addIC24ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC24ToolStripMenuItem.Text = "IC&24";
            this.addIC24ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // addIC32ToolStripMenuItem
            // 
            this.addIC32ToolStripMenuItem.Name = "addIC32ToolStripMenuItem";
            this.addIC32ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC32ToolStripMenuItem.Text = "IC&32";
            this.addIC32ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // separator5
            // 
            this.separator5.Name = "separator5";
            this.separator5.Size = new System.Drawing.Size(210, 6);
            // 
            // addIC168ToolStripMenuItem
            // 
            this.addIC168ToolStripMenuItem.Name = "addIC168ToolStripMenuItem";
            this.addIC168ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC168ToolStripMenuItem.Text = "IC1&6/8";
            this.addIC168ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // addIC3216ToolStripMenuItem
            // 
            this.addIC3216ToolStripMenuItem.Name = "addIC3216ToolStripMenuItem";
            this.addIC3216ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addIC3216ToolStripMenuItem.Text = "&IC32/16";
            this.addIC3216ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // separator6
            // 
            this.separator6.Name = "separator6";
            this.separator6.Size = new System.Drawing.Size(210, 6);
            // 
            // addICLive8ToolStripMenuItem
            // 
            this.addICLive8ToolStripMenuItem.Name = "addICLive8ToolStripMenuItem";
            this.addICLive8ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addICLive8ToolStripMenuItem.Text = "IC&Live";
            this.addICLive8ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // addICLive16ToolStripMenuItem
            // 
            this.addICLive16ToolStripMenuItem.Name = "addICLive16ToolStripMenuItem";
            this.addICLive16ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.addICLive16ToolStripMenuItem.Text = "ICLi&ve Dual";
            this.addICLive16ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // toolStripSeparator8
            // 
            this.toolStripSeparator8.Name = "toolStripSeparator8";
            this.toolStripSeparator8.Size = new System.Drawing.Size(210, 6);
            // 
            // designByBW1ToolStripMenuItem
            // 
            this.designByBW1ToolStripMenuItem.Name = "designByBW1ToolStripMenuItem";
            this.designByBW1ToolStripMenuItem.Size = new System.Drawing.Size(213, 22);
            this.designByBW1ToolStripMenuItem.Text = "&Design by Array Properties";
            this.designByBW1ToolStripMenuItem.Click += new System.EventHandler(this.addArray_Clicked);
            // 
            // editArrayToolStripMenuItem
            // 
            this.editArrayToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.listOfAvailableArraysOpensBeamwaretabToolStripMenuItem});
            this.editArrayToolStripMenuItem.Name = "editArrayToolStripMenuItem";
            this.editArrayToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
            this.editArrayToolStripMenuItem.Text = "&Edit Array";
            // 
            // listOfAvailableArraysOpensBeamwaretabToolStripMenuItem
            // 
            this.listOfAvailableArraysOpensBeamwaretabToolStripMenuItem.Name = "listOfAvailableArraysOpensBeamwaretabToolStripMenuItem";
            this.listOfAvailableArraysOpensBeamwaretabToolStripMenuItem.Size = new System.Drawing.Size(57, 6);
            this.listOfAvailableArraysOpensBeamwaretabToolStripMenuItem.Visible = false;
            // 
            // removeArrayToolStripMenuItem
            // 
            this.removeArrayToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.listOfAvailableArraysToolStripMenuItem});
            this.removeArrayToolStripMenuItem.Name = "removeArrayToolStripMenuItem";
            this.removeArrayToolStripMenuItem.Size = new System.Drawing.Size(202, 22);
            this.removeArrayToolStripMenuItem.Text = "&Remove Array";
            // 
            // listOfAvailableArraysToolStripMenuItem
            // 
            this.listOfAvailableArraysToolStripMenuItem.Name = "listOfAvailableArraysToolStripMenuItem";
            this.listOfAvailableArraysToolStripMenuItem.Size = new System.Drawing.Size(57, 6);
            this.listOfAvailableArraysToolStripMenuItem.Visible = false;
            // 
            // networkToolStripMenuItem
            // 
            this.networkToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.readNetworkToolStripMenuItem,
            this.updateAllArraysToolStripMenuItem,
            this.prepareForCanvasToolStripMenuItem});
            this.networkToolStripMenuItem.Name = "networkToolStripMenuItem";
            this.networkToolStripMenuItem.Size = new System.Drawing.Size(64, 20);
            this.networkToolStripMenuItem.Text = "&Network";
            // 
            // readNetworkToolStripMenuItem
            // 
            this.readNetworkToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.scannetwork2;
            this.readNetworkToolStripMenuItem.Name = "readNetworkToolStripMenuItem";
            this.readNetworkToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5;
            this.readNetworkToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
            this.readNetworkToolStripMenuItem.Text = "&Scan Network";
            this.readNetworkToolStripMenuItem.Click += new System.EventHandler(this.readNetworkToolStripMenuItem_Click);
            // 
            // updateAllArraysToolStripMenuItem
            // 
            this.updateAllArraysToolStripMenuItem.Image = global::BeamWare2.Properties.Resources.writenetwork4;
            this.updateAllArraysToolStripMenuItem.Name = "updateAllArraysToolStripMenuItem";
            this.updateAllArraysToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
            this.updateAllArraysToolStripMenuItem.Text = "&Write To Network";
            this.updateAllArraysToolStripMenuItem.Click += new System.EventHandler(this.toolStripButtonWriteNetwork_Click);
            // 
            // prepareForCanvasToolStripMenuItem
            // 
            this.prepareForCanvasToolStripMenuItem.Name = "prepareForCanvasToolStripMenuItem";
            this.prepareForCanvasToolStripMenuItem.Size = new System.Drawing.Size(175, 22);
            this.prepareForCanvasToolStripMenuItem.Text = "Prepare For Canvas";
            this.prepareForCanvasToolStripMenuItem.Click += new System.EventHandler(this.prepareForCanvasToolStripMenuItem_Click);
            // 
            // viewToolStripMenuItem
            // 
            this.viewToolStripMenuItem.Name = "viewToolStripMenuItem";
            this.viewToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
            this.viewToolStripMenuItem.Text = "&View";
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.indexToolStripMenuItem,
            this.separator8,
            this.aboutToolStripMenuItem});
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
            this.helpToolStripMenuItem.Text = "&Help";
            this.helpToolStripMenuItem.DropDownOpening += new System.EventHandler(this.helpToolStripMenuItem_DropDownOpening);
            // 
            // indexToolStripMenuItem
            // 
            this.indexToolStripMenuItem.Enabled = false;
            this.indexToolStripMenuItem.Name = "indexToolStripMenuItem";
            this.indexToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.indexToolStripMenuItem.Size = new System.Drawing.Size(197, 22);
            this.indexToolStripMenuItem.Text = "&RH BeamWare Help";
            this.indexToolStripMenuItem.Click += new System.EventHandler(this.indexToolStripMenuItem_Click);
            // 
            // separator8
            // 
            this.separator8.Name = "separator8";
            this.separator8.Size = new System.Drawing.Size(194, 6);
            // 
            // aboutToolStripMenuItem
            // 
            this.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
            this.aboutToolStripMenuItem.Size = new System.Drawing.Size(197, 22);
            this.aboutToolStripMenuItem.Text = "&About";
            this.aboutToolStripMenuItem.Click += new System.EventHandler(this.aboutToolStripMenuItem_Click);
            // 
            // saveFileDialogProject
            // 
            this.saveFileDialogProject.DefaultExt = "bw2";
            this.saveFileDialogProject.Filter = "BeamWare II Projects (*.bw2)|*.bw2|All files (*.*)|*.*";
            this.saveFileDialogProject.Title = "Save Project As...";
            // 
            // openFileDialogProject
            // 
            this.openFileDialogProject.DefaultExt = "bw2";
            this.openFileDialogProject.Filter = "BeamWare II Projects (*.bw2)|*.bw2|All files (*.*)|*.*";
            this.openFileDialogProject.Title = "Open BeamWare II Project...";
            // 
            // FormBeamWare2
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(902, 642);
            this.Controls.Add(this.toolStripContainer1);
            this.Controls.Add(this.statusStrip1);
            this.Controls.Add(this.menuStripMain);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = this.menuStripMain;
            this.Name = "FormBeamWare2";
            this.Text = "ObveVan BeamWare II";
            this.Shown += new System.EventHandler(this.FormBeamWare2_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormBeamWare2_FormClosing);
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.toolStripContainer1.ContentPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.PerformLayout();
            this.toolStripContainer1.ResumeLayout(false);
            this.toolStripContainer1.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tabPageLayout.ResumeLayout(false);
            this.panelLayout.ResumeLayout(false);
            this.contextMenuStripLayoutControl.ResumeLayout(false);
            this.tabPageBeamWare1.ResumeLayout(false);
            this.tabPageNetwork.ResumeLayout(false);
            this.panelNetwork.ResumeLayout(false);
            this.toolBarToolStrip.ResumeLayout(false);
            this.toolBarToolStrip.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.menuStripMain.ResumeLayout(false);
            this.menuStripMain.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion

        
    }
}
