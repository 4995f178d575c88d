/*
 * Builds an RTF report of a project through the RCG document calls. SaveProjectAsRTF first renders
 * the project layout into a temporary bitmap next to the output file. It then writes a header and
 * footer table, a title block, the layout picture, an overview table with one row per array, and
 * one page per array covering its IC columns, position, angles and beam parameters. Finally it
 * deletes the bitmap and saves the document. getLineArrayList writes each overview row,
 * SaveLayoutBitmap draws the picture, and real2pixel maps project coordinates to pixels through
 * the matrix SaveLayoutBitmap builds. Calls must nest as document, section, header/footer, table
 * row with its cell infos, then cell text, and all take the docid from RcgNewDoc.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using CALDATO;
using BwBase;

using BeamWare1;

namespace BeamWare2.Objects
{
	/// <summary>
	/// Only static members, so no document state is kept here; everything about the document under
	/// construction is reached through the docid passed to each RCG call.
	/// </summary>
	public class BW2RTFExporter
	{
		/// <summary>
		/// Option codes for the RCG calls: alignment flags for RcgParaFlags, break kinds for
		/// RcgInsertBreak, header/footer kinds for RcgBeginHdrFtr, field kinds for
		/// RcgInsertPageField and a style for RcgTextFont. Values repeat across groups (RCG_CENTER,
		/// RCG_HDR and RCG_PAGE are all 1), so each constant only has meaning for the parameter it
		/// is passed to.
		/// </summary>
		static private int RCG_CENTER=1;
		static private int RCG_RIGHT=2;
		static private int RCG_LEFT=1024;
		/// <summary>
		/// Passed to RcgInsertBreak before every per-array page.
		/// </summary>
		static private int RCG_BREAK_PAGE = 2;
		static private int RCG_HDR	= 1;
		static private int RCG_FHDR   =	2;
		static private int RCG_LHDR   =	3;
		static private int RCG_RHDR   =	4;
		static private int RCG_FTR	=	5;
		static private int RCG_FFTR 	=	6;
		static private int RCG_LFTR 	=	7;
		static private int RCG_RFTR  	=	8;
		static private int RCG_PAGE   =	1;
		static private int RCG_NUMPAGES =	2;
		static private int RCG_BOLD		=	2;
		/// <summary>
		/// Twips per centimetre (1440 per inch / 2.54 ≈ 567). Widths in this class use the same
		/// unit: 2268 = 4 × 567 is 4 cm, 1701 = 3 × 567 is 3 cm, and the text width 9412 is about
		/// 16.6 cm.
		/// </summary>
		public const int CM_TWIPS = 567;
		#region DLL Imports (RCG32.dll is the managed stand-in under stubs/RCG32)
		//Create new document. Return -1 if error
		public static int RcgNewDoc() { return RCG32.Rcg.RcgNewDoc(); }	

		//End document
		public static int RcgEndDoc(int docid) { return RCG32.Rcg.RcgEndDoc(docid); }		

		//Initialize section
		public static int RcgInitSect(int docid) { return RCG32.Rcg.RcgInitSect(docid); }		

		//Section information
		[DllImport("RCG32.dll")]
		public static extern int RcgSectInfo(int docid,int columns,int colSpace,int newPage,int firstPageNo);

		//Set paragraph style id. Only values >=1 are user definded styles
		[DllImport("RCG32.dll")]
		public static extern int RcgParaStyleId(int docid,int id);		

		//Set paragraph flags
		public static int RcgParaFlags(int docid,int flags) { return RCG32.Rcg.RcgParaFlags(docid, flags); }

		//Reset paragraph properties to defaults
		public static int RcgResetParaProp(int docid) { return RCG32.Rcg.RcgResetParaProp(docid); }		

		//Reset text properties to defaults
		public static int RcgResetTextProp(int docid) { return RCG32.Rcg.RcgResetTextProp(docid); }		

		//End all the header and footer information and begin main section text
		public static int RcgBeginSectText(int docid) { return RCG32.Rcg.RcgBeginSectText(docid); }		

		//Insert text font
		public static int RcgTextFont(int docid,string typeface,int pointSize,int style,int setReset) { return RCG32.Rcg.RcgTextFont(docid, typeface, pointSize, style, setReset); }		

		//Insert text color
		public static int RcgTextColor(int docid,int curColor,int foreground) { return RCG32.Rcg.RcgTextColor(docid, curColor, foreground); }		

		//Insert main text
		public static int RcgInsertText(int docid,string text) { return RCG32.Rcg.RcgInsertText(docid, text); }		

		//Save as RTF file
		public static int RcgSaveFile(int docid,string outFile) { return RCG32.Rcg.RcgSaveFile(docid, outFile); }		

		//Insert picture from file
		public static int RcgInsertPictFile(int docid,string file,int width,int height,int linked) { return RCG32.Rcg.RcgInsertPictFile(docid, file, width, height, linked); }		

		//Insert a page field at the specified page
		public static int RcgInsertPageField(int docid,int InsertPageNo) { return RCG32.Rcg.RcgInsertPageField(docid, InsertPageNo); }		

		//Start header or footer
		public static int RcgBeginHdrFtr(int docid,int HdrFtrType) { return RCG32.Rcg.RcgBeginHdrFtr(docid, HdrFtrType); }		

		//Terminate header or footer
		public static int RcgEndHdrFtr(int docid) { return RCG32.Rcg.RcgEndHdrFtr(docid); }		

		//Insert table row information
		public static int RcgBeginTableRow(int docid,int indent,int heigth,int just,int IsHdr,int CellMargin) { return RCG32.Rcg.RcgBeginTableRow(docid, indent, heigth, just, IsHdr, CellMargin); }		

		//Begin a cell text
		public static int RcgBeginCellText(int docid) { return RCG32.Rcg.RcgBeginCellText(docid); }		

		//Insert cell information
		public static int RcgNextCellInfo(int docid,int width,int valign,int shading,
				int BackColor,int LeftWidth,int RightWidth,int TopWidth,int BotWidth,int MergeFlags) { return RCG32.Rcg.RcgNextCellInfo(docid, width, valign, shading, BackColor, LeftWidth, RightWidth, TopWidth, BotWidth, MergeFlags); }		

		//Terminate a cell text
		public static int RcgEndCellText(int docid) { return RCG32.Rcg.RcgEndCellText(docid); }		

		//Terminate a table row
		public static int RcgEndTableRow(int docid) { return RCG32.Rcg.RcgEndTableRow(docid); }		

		//Insert a break (page, or section ect)
		public static int RcgInsertBreak(int docid,int BreakType) { return RCG32.Rcg.RcgInsertBreak(docid, BreakType); }		

		#endregion


		
	
		/// <summary>
		/// Writes the whole report to filename and uses filename + ".layout.bmp" as a temporary
		/// picture file. Every per-array page reads Lobes[0] directly, so each array is expected to
		/// have at least one beam.
		/// </summary>
		public static void SaveProjectAsRTF(string filename, RHProject project, FormBeamWare2 MAIN){
			//Init RCG
			
			const int width = 9412;

			// docid ties every later call to this document until RcgEndDoc at the end of the
			// method.
			int docid = RcgNewDoc();
			// The section has to exist before its header and footer are written; RcgBeginSectText
			// later closes them and opens the body.
			int ret = RcgInitSect(docid);

			// The bitmap is rendered before any text because RcgInsertPictFile later reads it from
			// disk. width/10 = 941 pixels makes the picture span the text width once each pixel
			// becomes 10 twips at insertion.
			Size sz = SaveLayoutBitmap(filename, project, width/10);

			// **************** HEADER
			ret = RcgBeginHdrFtr(docid, RCG_HDR);
			// Header text defaults: 9 pt, style 0 (not bold), setReset 1. Each cell below repeats
			// these calls after RcgBeginCellText.
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			
			// Header ROW
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);

			// Two equal cells of 9412/2 = 4706 twips fill the text width exactly. The background
			// is white and only the bottom border width is 1, which draws a rule under the header.
			ret = RcgNextCellInfo(docid, width/2, 0, 0, 0xFFFFFF, 0,0,0,1, 0);
			ret = RcgNextCellInfo(docid, width/2, 0, 0, 0xFFFFFF, 0,0,0,1, 0);

			// DateTime
			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			// Left header cell holds the program name and version, then the export date and time
			// in the current culture's short formats.
			ret = RcgInsertText(docid, FormBeamWare2.PROGRAMMNAMEVERSION+Environment.NewLine+
				String.Format("RTF document, created {0}, {1}", DateTime.Now.ToShortDateString(), DateTime.Now.ToShortTimeString()));
			ret = RcgEndCellText(docid);

			// ProjectName
			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			// Right alignment applies to this cell's paragraph, so the project file name sits at
			// the right edge of the page.
			ret = RcgParaFlags(docid, RCG_RIGHT);
			ret = RcgInsertText(docid, project.Filename);
			ret = RcgEndCellText(docid);
			
			// End Cel
			ret = RcgEndTableRow(docid);

			ret = RcgEndHdrFtr(docid);
			
			
			// **************** FOOTER
			ret = RcgBeginHdrFtr(docid, RCG_FTR);
			// The footer mirrors the header: one two-cell table row inside an RCG_FTR block.
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			
			// Footer ROW
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);

			// Footer cells are 9412 - 1701 = 7711 twips for the path and 1701 twips (3 cm) for the
			// page number. The top border of 1 draws a rule above the footer.
			ret = RcgNextCellInfo(docid, width-(1701), 0, 0, 0xFFFFFF, 0,0,1,0, 0);
			ret = RcgNextCellInfo(docid, 1701, 0, 0, 0xFFFFFF, 0,0,1,0, 0);

			// Filename
			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			// Shows the output path exactly as passed in, the same path the document is saved to
			// at the end.
			ret = RcgInsertText(docid, filename);
			ret = RcgEndCellText(docid);

			// Page number
			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 9,0,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgParaFlags(docid, RCG_RIGHT);
			ret = RcgInsertText(docid, " - ");
			// A page number field between the two dashes, so page 3 reads "- 3 -".
			ret = RcgInsertPageField(docid, RCG_PAGE);
			ret = RcgInsertText(docid, " - ");
			ret = RcgEndCellText(docid);
			
			// End Cel
			ret = RcgEndTableRow(docid);

			ret = RcgEndHdrFtr(docid);
			
			// After this call everything goes into the body text, so the header and footer must
			// already be complete.
			ret = RcgBeginSectText(docid);


			//Insert title information:
			ret = RcgTextFont(docid, "Times New Roman", 14,0,1);
			ret = RcgTextColor(docid, 0, 0);
			// Centred 14 pt title followed by an empty line.
			ret = RcgParaFlags(docid, RCG_CENTER);
			ret = RcgInsertText(docid, project.Title+Environment.NewLine+Environment.NewLine);

			// Label column of 2268 twips (4 cm). Every two-column row uses left for the gray label
			// cell and width - left = 7144 for the white value cell, so all tables share the
			// header's overall width.
			int left = 2268;


			ret = RcgParaFlags(docid, RCG_LEFT);
			
			ret = RcgParaFlags(docid, RCG_LEFT);
			
			// ROW
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
			// Label cells are light gray (0xE0E0E0), value cells white, and all four border widths
			// are 0.
			ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

			ret = RcgBeginCellText(docid);
			// Labels are bold 11 pt via RCG_BOLD. The value cell calls RcgResetTextProp first so
			// its text starts from default properties instead of the label's bold.
			ret = RcgTextFont(docid, "Times New Roman", 11,RCG_BOLD,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgInsertText(docid, "Title:");
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			ret = RcgResetTextProp(docid);
			ret = RcgTextFont(docid, "Times New Roman", 11,0,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgInsertText(docid, project.Title);
			ret = RcgEndCellText(docid);
			
			// End Cel
			ret = RcgEndTableRow(docid);


			
			// ROW
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
			ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 11,RCG_BOLD,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgInsertText(docid, "Author:");
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			ret = RcgResetTextProp(docid);
			ret = RcgTextFont(docid, "Times New Roman", 11,0,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgInsertText(docid, project.Author);
			ret = RcgEndCellText(docid);
			
			
			// End Cel
			ret = RcgEndTableRow(docid);


			// ROW
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
			ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

			ret = RcgBeginCellText(docid);
			ret = RcgTextFont(docid, "Times New Roman", 11,RCG_BOLD,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgInsertText(docid, "Notes:");
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			ret = RcgResetTextProp(docid);
			ret = RcgTextFont(docid, "Times New Roman", 11,0,1);
			ret = RcgTextColor(docid, 0, 0);
			// Notes go into the value cell as stored and may span several lines.
			ret = RcgInsertText(docid, project.Notes);
			ret = RcgEndCellText(docid);
			
			// End Cel
			ret = RcgEndTableRow(docid);

			//--------------------------------------------------------------------

			ret = RcgTextFont(docid, "Times New Roman", 14,0,1);
			ret = RcgTextColor(docid, 0, 0);
			ret = RcgParaFlags(docid, RCG_CENTER);
			// Centred heading surrounded by blank lines above the layout picture.
			ret = RcgInsertText(docid, Environment.NewLine+"Layout"+Environment.NewLine+Environment.NewLine);

			// Inserts the bitmap written earlier, scaling its pixel size by 10 into twips: a
			// 941×600 bitmap becomes 9410×6000 twips. The last argument 0 is the linked flag.
			ret = RcgInsertPictFile(docid, filename+".layout.bmp", 10*sz.Width, 10*sz.Height, 0);
			ret = RcgInsertText(docid, Environment.NewLine+Environment.NewLine);

			//Insert overview table of all arrays as rows
			getLineArrayList(docid, width, -1, project);
			// The header row of the overview table comes from the index -1 call just above. This
			// loop adds one row per array, numbered index + 1 to match the numbers drawn in the
			// layout picture.
			for (int i=0;i<project.ArrayCount;i++){
				getLineArrayList(docid, width, i, project);
			}


			//Output Array Informations
			string A1,A2,A3;
			int i2;
			// These holders are reused for each array in the loop below.
			RHColumn[] cpArray;
			string str;

			// One page per array. Because each starts with a page break, the first array page also
			// begins after the overview table.
			for (int i=0;i<project.ArrayCount;i++){
				RHArray ARR = project.getArray(i);
				
				ret = RcgInsertBreak(docid, RCG_BREAK_PAGE);

				ret = RcgTextFont(docid, "Times New Roman", 14,0,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgParaFlags(docid, RCG_CENTER);

				// Centred 14 pt heading with the array's description and type.
				ret = RcgInsertText(docid, ARR.DescriptionWithType+Environment.NewLine+Environment.NewLine);
				
				//ARR.Comment
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Comments:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				// Left-aligns the comment paragraph inside its cell.
				ret = RcgParaFlags(docid, RCG_LEFT);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, ARR.Comment);
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);


				//ICs ---------------------------------------------------------------
				ret = RcgTextFont(docid, "Times New Roman", 14,0,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgParaFlags(docid, RCG_CENTER);
				ret = RcgInsertText(docid, Environment.NewLine+"IC Configuration"+Environment.NewLine+Environment.NewLine);
				


				// ROW
				ret = RcgResetParaProp(docid);
				// The RcgResetParaProp call just above clears the centring from the "IC
				// Configuration" heading before the table starts.
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Setup:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);
				// Shows the array's setup as its type string.
				ret = RcgInsertText(docid, ARR.ArrayTypeStr);
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);

				// ROW
				ret = RcgResetParaProp(docid);
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Columns:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);

				// Output formatted ICs (fill in blanks 'unassigned'
				cpArray = ARR.getColumns();
				// Lists columns from the highest position down. With three columns where index 1
				// is null, the lines read "Position 3: ICID …, HWID=…", "Position 2: unassigned",
				// "Position 1: …". An empty column array leaves the cell empty.
				str = "";
				for (i2=cpArray.Length-1;i2>=0;i2--){
					str += "Position " + (i2+1) + ": ";

					// A null slot marks a position with no IC assigned.
					if (cpArray[i2]!=null){
						str += "ICID " + cpArray[i2].IdentifierStr + ", HWID=" + cpArray[i2].HardwareID;
					} else {
						str += "unassigned";
					}

					// Newlines go only between entries, so the cell text has no trailing line
					// break.
					if(i2>0){
						str += Environment.NewLine;
					}
				}
				ret = RcgInsertText(docid, str);

				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);

				//-------------------------------------------------------------------


				// ROW
				ret = RcgResetParaProp(docid);
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Number of Beams:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);
				// The number of beams is the count of entries in Lobes.
				ret = RcgInsertText(docid, ARR.Lobes.Count.ToString());
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);
				//-------------------------------------------------------------------


				// ROW
				ret = RcgResetParaProp(docid);
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Position:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);

				// Each coordinate passes through SBTools.ConvertLength, is printed with two
				// decimals and gets SBTools.GetUnitOfLength as its unit suffix, one axis per line.
				A1 = String.Format("{0:F2}", SBTools.ConvertLength(ARR.X));
				A2 = String.Format("{0:F2}", SBTools.ConvertLength(ARR.Y));
				A3 = String.Format("{0:F2}", SBTools.ConvertLength(ARR.Z));
				ret = RcgInsertText(docid, "X="+A1+" "+SBTools.GetUnitOfLength()+
					Environment.NewLine+"Y="+A2+" "+SBTools.GetUnitOfLength()+
					Environment.NewLine+"Z="+A3+" "+SBTools.GetUnitOfLength());
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);
				//-------------------------------------------------------------------


				// ROW
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Mechanical Angles:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);


				// Mechanical angles are printed as stored, with no unit conversion, two decimals
				// and a degree sign.
				A1 = String.Format("{0:F2}",ARR.H);
				A2 = String.Format("{0:F2}",ARR.V);
				A3 = String.Format("{0:F2}",ARR.R);
				ret = RcgInsertText(docid, "Horizontal="+A1+"°"+
					Environment.NewLine+"Vertical="+A2+"°"+
					Environment.NewLine+"Rotation="+A3+"°");

				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);
				//-------------------------------------------------------------------


				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				// A single full-width gray cell serves as a subheading for the first beam.
				ret = RcgNextCellInfo(docid, width, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Parameters for Beam 1:");
				ret = RcgEndCellText(docid);
				ret = RcgEndTableRow(docid);

						


				
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Beam Size:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);
				// Beam 1 is written outside the loop below and reads Lobes[0] directly. It gets no
				// Relative Level row, unlike later beams.
				ret = RcgInsertText(docid, string.Format("{0}°", ARR.Lobes[0].LobeSize));
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);
				//-------------------------------------------------------------------

				// ROW
				ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
				ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
				ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

				ret = RcgBeginCellText(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
				ret = RcgTextColor(docid, 0, 0);
				ret = RcgInsertText(docid, "Center:");
				ret = RcgEndCellText(docid);

				ret = RcgBeginCellText(docid);
				ret = RcgResetTextProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
				ret = RcgTextColor(docid, 0, 0);
				// BeamCenter is shown one-based by adding 1, so a stored 0 reads as 1.
				ret = RcgInsertText(docid, string.Format("{0}",ARR.Lobes[0].BeamCenter+1));
				ret = RcgEndCellText(docid);
			
				// End Cel
				ret = RcgEndTableRow(docid);
				//-------------------------------------------------------------------

				// ROW
				if (ARR.Lobes[0].IsAngleControlled){
					// Angle-controlled beams show their steering angle; the others show a focal
					// point. Exactly one of the two rows appears per beam.
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Steering Angle:");
					ret = RcgEndCellText(docid);

					ret = RcgBeginCellText(docid);
					ret = RcgResetTextProp(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, String.Format("{0:F2}°", ARR.Lobes[0].Degrees));
					ret = RcgEndCellText(docid);
			
					// End Cel
					ret = RcgEndTableRow(docid);
					//-------------------------------------------------------------------
				
				}else{
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Focal Point:");
					ret = RcgEndCellText(docid);

					ret = RcgBeginCellText(docid);
					ret = RcgResetTextProp(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
					ret = RcgTextColor(docid, 0, 0);
					// The focal point shows only X and Y, converted and labelled like the array
					// position.
					ret = RcgInsertText(docid, "X="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Lobes[0].FocalPointX))+" "+SBTools.GetUnitOfLength()+
						Environment.NewLine+"Y="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Lobes[0].FocalPointY))+" "+SBTools.GetUnitOfLength());

					ret = RcgEndCellText(docid);
			
					// End Cel
					ret = RcgEndTableRow(docid);
					//-------------------------------------------------------------------

				}



				// Remaining beams start at index 1 and are numbered j + 1. Each repeats beam 1's
				// rows and adds a Relative Level row in dB.
				for (int j=1;j<ARR.Lobes.Count;j++){
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, width, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Parameters for Beam "+(j+1)+":");
					ret = RcgEndCellText(docid);
					ret = RcgEndTableRow(docid);


					// ROW
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Beam Size:");
					ret = RcgEndCellText(docid);

					ret = RcgBeginCellText(docid);
					ret = RcgResetTextProp(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, string.Format("{0}°", ARR.Lobes[j].LobeSize));
					ret = RcgEndCellText(docid);
			
					// End Cel
					ret = RcgEndTableRow(docid);
					//-------------------------------------------------------------------

					// ROW
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Center:");
					ret = RcgEndCellText(docid);

					ret = RcgBeginCellText(docid);
					ret = RcgResetTextProp(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, string.Format("{0}",ARR.Lobes[j].BeamCenter+1));
					ret = RcgEndCellText(docid);
			
					// End Cel
					ret = RcgEndTableRow(docid);
					//-------------------------------------------------------------------

					// ROW
					if (ARR.Lobes[j].IsAngleControlled){
						ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
						ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
						ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

						ret = RcgBeginCellText(docid);
						ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
						ret = RcgTextColor(docid, 0, 0);
						ret = RcgInsertText(docid, "Steering Angle:");
						ret = RcgEndCellText(docid);

						ret = RcgBeginCellText(docid);
						ret = RcgResetTextProp(docid);
						ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
						ret = RcgTextColor(docid, 0, 0);
						ret = RcgInsertText(docid, String.Format("{0:F2}°", ARR.Lobes[j].Degrees));
			
						ret = RcgEndCellText(docid);
			
						// End Cel
						ret = RcgEndTableRow(docid);
						//-------------------------------------------------------------------
				
					}else{
						ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
						ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
						ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

						ret = RcgBeginCellText(docid);
						ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
						ret = RcgTextColor(docid, 0, 0);
						ret = RcgInsertText(docid, "Focal Point:");
						ret = RcgEndCellText(docid);

						ret = RcgBeginCellText(docid);
						ret = RcgResetTextProp(docid);
						ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
						ret = RcgTextColor(docid, 0, 0);
						ret = RcgInsertText(docid, "X="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Lobes[j].FocalPointX))+" "+SBTools.GetUnitOfLength()+
							Environment.NewLine+"Y="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Lobes[j].FocalPointY))+" "+SBTools.GetUnitOfLength());
						
						ret = RcgEndCellText(docid);
			
						// End Cel
						ret = RcgEndTableRow(docid);
						//-------------------------------------------------------------------

					}

					// Relative level with two decimals, written for beams 2 and later only.
					ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
					ret = RcgNextCellInfo(docid, left, 0, 0, 0xE0E0E0, 0,0,0,0, 0);
					ret = RcgNextCellInfo(docid, width-left, 0, 0, 0xFFFFFF, 0,0,0,0, 0);

					ret = RcgBeginCellText(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,RCG_BOLD,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, "Relative Level:");
					ret = RcgEndCellText(docid);

					ret = RcgBeginCellText(docid);
					ret = RcgResetTextProp(docid);
					ret = RcgTextFont(docid, "Times New Roman", 12,0,1);
					ret = RcgTextColor(docid, 0, 0);
					ret = RcgInsertText(docid, string.Format("{0:F2} dB", ARR.Lobes[j].RelativeLevel));
					ret = RcgEndCellText(docid);
			
					// End Cel
					ret = RcgEndTableRow(docid);

				}



			}

			// The temporary bitmap is removed before the document is saved. The empty catch keeps
			// a failed delete from stopping the save.
			try{
				//cleanup
				File.Delete(filename+".layout.bmp");
			}catch{
			}

			// Writes the RTF to filename, then ends the document for this docid.
			ret = RcgSaveFile(docid, filename);
			ret = RcgEndDoc(docid);
		}

		// Add a table row for an array
		//if (index == -1) --> Add Header Line
		// else --> Add Array line
		public static void getLineArrayList(int docid, int gesamtbreite, int index, RHProject project){

			// A null array selects the header row (the caller passes index -1 for it). Any other
			// array produces a data row.
			RHArray ARR = project.getArray(index);

			// Cell background defaults to white for data rows; the header row switches it to gray
			// below.
			int ret = 0;
			int tempC = 0xFFFFFF;
			// The header row uses centred bold 11 pt text. Data rows reset text and paragraph
			// properties first, so nothing left over from the previous row carries into them.
			if (ARR==null){
				ret = RcgParaFlags(docid, RCG_CENTER);
				ret = RcgTextFont(docid, "Times New Roman", 11,RCG_BOLD,1);
				tempC = 0xE0E0E0;
			}else{
				ret = RcgResetTextProp(docid);
				ret = RcgResetParaProp(docid);
				ret = RcgTextFont(docid, "Times New Roman", 11,0,1);
			}
			
			// Seven cell widths in twips, with WAim taking what remains. With gesamtbreite 9412:
			// 9412 - 396 - 850 - 1701 - 2*1701 - 850 = 2213, so the seven cells add up exactly to
			// the passed width.
			int Wnr = 396;
			int Wxpos = 1701;
			int Wmech = 850;
			int WBeam = 850;
			int Wcomm = 1701;
			int WAim = gesamtbreite-Wnr-WBeam-Wxpos-2*Wcomm-Wmech;


			
			// create all cells with widths
			ret = RcgBeginTableRow(docid, 0, 0, 0, 0, 0);
			// The cell infos are taken in this order by the seven cell texts that follow: "#",
			// label, type, beams, position, angles, comments.
			ret = RcgNextCellInfo(docid, Wnr, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, Wxpos, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, Wmech, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, WBeam, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, Wcomm, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, Wcomm, 0, 0, tempC, 0,0,0,0, 0);
			ret = RcgNextCellInfo(docid, WAim, 0, 0, tempC, 0,0,0,0, 0);

			
			ret = RcgBeginCellText(docid);
			ret = RcgTextColor(docid, 0, 0);
			// Header cells keep the centring set at the top. Each data cell sets its own alignment
			// before inserting text.
			if (ARR==null){
				ret = RcgInsertText(docid, "#");
			}else{
				ret = RcgParaFlags(docid, RCG_RIGHT);
				// The row number is one-based: index 0 shows as 1.
				ret = RcgInsertText(docid, (index+1).ToString());
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Array Label");
			}else{
				ret = RcgParaFlags(docid, RCG_LEFT);
				ret = RcgInsertText(docid, ARR.Description);
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Type");
			}else{
				ret = RcgParaFlags(docid, RCG_CENTER);
				ret = RcgInsertText(docid, ARR.ArrayTypeStr);
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Beams");
			}else{
				ret = RcgParaFlags(docid, RCG_CENTER);
				ret = RcgInsertText(docid, ARR.Lobes.Count.ToString());
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Position");
			}else{
				ret = RcgParaFlags(docid, RCG_LEFT);
				// Position spans three lines, converted to the current length unit with two
				// decimals.
				ret = RcgInsertText(docid, "X="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.X))+" "+SBTools.GetUnitOfLength()+Environment.NewLine+
					"Y="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Y))+" "+SBTools.GetUnitOfLength()+Environment.NewLine+
					"Z="+String.Format("{0:F2}", SBTools.ConvertLength(ARR.Z))+" "+SBTools.GetUnitOfLength());
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Mech. Angles");
			}else{
				ret = RcgParaFlags(docid, RCG_LEFT);
				// Mechanical angles use the same stored values as the array page, in abbreviated
				// form.
				ret = RcgInsertText(docid, "Hor.="+String.Format("{0:F2}", ARR.H)+"°"+Environment.NewLine+
					"Vert.="+String.Format("{0:F2}", ARR.V)+"°"+Environment.NewLine+
					"Rot.="+String.Format("{0:F2}", ARR.R)+"°");
			}
			ret = RcgEndCellText(docid);

			ret = RcgBeginCellText(docid);
			if (ARR==null){
				ret = RcgInsertText(docid, "Comments");
			}else{
				ret = RcgParaFlags(docid, RCG_LEFT);
				ret = RcgInsertText(docid, ARR.Comment);
			}
			ret = RcgEndCellText(docid);

			
			// Closes the row. Calling the method again appends the next row directly below.
			ret = RcgEndTableRow(docid);
		}
		
		
		/// <summary>
		/// Draws the project's layout bitmap at breite pixels wide and overlays each array as a
		/// numbered icon, optionally with an opening-angle wedge toward its focus point. It saves
		/// the result as filename + ".layout.bmp" and returns the pixel size used, which the caller
		/// multiplies by 10 to get twips.
		/// </summary>
		public static Size SaveLayoutBitmap(string filename, RHProject project, int breite){
			// f is the layout's width-to-height ratio. For a wide layout the height is breite/f.
			// For a tall one (f < 1) both sides are scaled by f, capping the height at the
			// requested width: bounds 200×400 with breite 941 give f = 0.5 and h = 1882, then h =
			// 941 and width 471.
			float f = project.LayoutBitmapBounds.Width/project.LayoutBitmapBounds.Height;
			int h = (int)Math.Round(breite/f);
			if (f<1){
				h = (int)Math.Round(h*f);
				breite = (int)Math.Round(breite*f);
			}
			// The stored layout image is stretched to fill the whole bitmap, so its aspect follows
			// the ratio computed above.
			Bitmap b = new Bitmap(breite, h);
			Graphics g = Graphics.FromImage(b);
			
			g.SmoothingMode = SmoothingMode.HighQuality;
			g.DrawImage(project.LayoutBitmap, 0,0,b.Width, b.Height);

			//calculate transformation
			PointF[] points = new PointF[3];
			// Matrix(rect, points) maps the rectangle's top-left, top-right and bottom-left
			// corners to these three points. Sending the top-left corner (smallest Y) to the
			// bitmap's bottom-left flips the Y axis, so larger project Y values appear higher, and
			// the bounds fill the bitmap exactly.
			points[0] = new PointF(0,b.Height);
			points[1] = new PointF(b.Width,b.Height);
			points[2] = new PointF(0,0);
			Matrix transformation = new Matrix(project.LayoutBitmapBounds, points);


			// Arrays are drawn in index order, so a later icon can cover an earlier one where they
			// overlap.
			for (int i=0;i<project.ArrayCount;i++){
				RHArray a = project.getArray(i);
				
				// The array's anchor point in layout coordinates, converted to a rounded pixel
				// position.
				Point p = real2pixel(transformation, a.PosInBitmap);
				
				// The wedge is drawn only when the ShowHorizontalOpeningAngle setting reads 1.
				if (1==Program.Settings.getValue("ShowHorizontalOpeningAngle", 1)){
					// The focus point is stored relative to the array position, so it is added to
					// PosInBitmap before mapping.
					PointF focusPoint = new PointF(a.PosInBitmap.X+a.FocusPointInBitmap.X, a.PosInBitmap.Y+a.FocusPointInBitmap.Y);
					Point pt = real2pixel(transformation, focusPoint);
					Point dp = new Point(pt.X-p.X, pt.Y-p.Y);

					// br is the pixel distance to the focus point and serves as the wedge radius:
					// dp = (30, 40) gives br = 50.
					int br = (int)Math.Sqrt(dp.X*dp.X+dp.Y*dp.Y);

					// Direction to the focus point, converted from radians to degrees for the GDI+
					// calls. The translation below moves the origin to the array icon.
					float FFocusRot = (float)(Geometry2D.GetAngleRadiant(dp.X, dp.Y)*180/Math.PI);
					GraphicsContainer gcontainer = g.BeginContainer();
					g.TranslateTransform(p.X, p.Y);
						
					// The gradient runs from half-transparent red at the icon to fully transparent
					// at the focus point.
					Brush aBrush = new LinearGradientBrush(new Point(0,0), dp, Color.FromArgb(128, Color.Red), Color.FromArgb(0,Color.Red));
					// The pie starts half the opening angle past the focus direction and sweeps
					// back by the full angle, so it is centred on that direction: focus at 90°
					// with a 30° opening spans 105° down to 75°.
					g.FillPie(aBrush, -br, -br, 2*br, 2*br, FFocusRot+0.5f*a.OpeningAngle, -a.OpeningAngle);
						
					// Wedge edges: rotate by minus half the angle and draw the focus line, then
					// rotate by the full angle and draw it again, leaving lines at ±half the
					// opening angle. EndContainer restores the transform for the next array.
					g.RotateTransform(-0.5f*a.OpeningAngle);
					g.DrawLine(Pens.DarkGray, 0,0,dp.X,dp.Y);
					g.RotateTransform(a.OpeningAngle);
					g.DrawLine(Pens.DarkGray, 0,0,dp.X,dp.Y);
					g.EndContainer(gcontainer);
				}

				// The icon rectangle is centred on p: filled with the offline colour, then
				// outlined in black.
				g.FillRectangle(new SolidBrush(RHProject.ColorOffline),
					p.X-a.LayoutIcon.Width/2,
					p.Y-a.LayoutIcon.Height/2,
					a.LayoutIcon.Width,
					a.LayoutIcon.Height);
				g.DrawRectangle(Pens.Black,
					p.X-a.LayoutIcon.Width/2,
					p.Y-a.LayoutIcon.Height/2,
					a.LayoutIcon.Width,
					a.LayoutIcon.Height);
					
				// The container keeps the translation local to this label. The number i + 1
				// matches the "#" column of the overview table.
				GraphicsContainer gcontainer2 = g.BeginContainer();
				g.TranslateTransform(p.X, p.Y);
				g.DrawString(Convert.ToString(i+1), SBTools.SmallFontBold, Brushes.Black, 0, 0, Commons.StringFormatCenterCenter);
				g.EndContainer(gcontainer2);
				
			}
			
			// Saved next to the output file; SaveProjectAsRTF inserts it into the document and
			// then deletes it.
			b.Save(filename+".layout.bmp", System.Drawing.Imaging.ImageFormat.Bmp);
			return new Size(b.Width, b.Height);

		}
		
		
		/// <summary>
		/// Maps one layout coordinate to the nearest pixel using the matrix built in
		/// SaveLayoutBitmap.
		/// </summary>
		public static Point real2pixel(Matrix transformation, PointF realCoord){
			PointF[] p;
			Point px;

			// TransformPoints changes the array in place, so the point is wrapped in a one-element
			// array and read back from it.
			p = new PointF[1]{realCoord};
			transformation.TransformPoints(p);

			// Math.Round rounds halves to the nearest even integer by default, so 2.5 becomes 2
			// and 3.5 becomes 4.
			px = new Point((int)Math.Round(p[0].X), (int)Math.Round(p[0].Y));
			

			return px;
		}


	}
}
