/*
 * Supports the job-work entry form: it reads a taka row's rate or amount from the entry grid,
 * copies another grid's rows into this form's grid, checks the job card number against existing
 * bills, and opens a new form seeded with the current grid. The copy flow passes flx_Entry to the
 * new form through ITEM_GRID, which stores it in COPY_GRD, and PrepareBillCopy later reads
 * COPY_GRD. Lookup errors are passed to Exceptions and the lookup returns 0.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using C1.Win.C1FlexGrid;

namespace jobworkouts
{
	public partial class jobworkoutfrm : System.Windows.Forms.Form
	{
		public struct AddLessCols
		{
			public int SrNo;
			public int Description;
			public int PostInAC;
			public int RateAmount;
			public int OnAmount;
			public int ALAmount;
			public int Remarks;
			public int OutPut;
			public int TransID;
			public int ACTransID;
			public int Expression;
			public int Behavior;
			public int CalWithBill;
			public int Kind;
			public int SourceVal;
		}
		
		public struct flxinwcols
		{
			public int srno;
			public int vhno;
			public int vhdate;
			public int mill;
			public int dpcs;
			public int dQty;
			public int cPcs;
			public int cQty;
			public int pcs;
			public int Qty;
			public int rate;
			public int amt;
			public int menu;
			public int menutype;
			public int eptid;
			public int lotno;
		}
		
		/// <summary>
		/// Function to return Taka Rate of a row in taka wise challan
		/// </summary>
		double GetTakaRate(int pTakarow)
		{
			double functionReturnValue = 0;
			
			try {
				// Searches the TAKA column from row 1, skipping the header, for an exact,
				// case-insensitive, non-wrapping match on the taka number; FindRow gives -1 when
				// no row matches, so the result stays 0.
				int rowFindRow = flx_Entry.FindRow(Convert.ToString(pTakarow), 1, flx_Entry.Cols["TAKA"].Index, false, true, false);
				if (!(rowFindRow < 0)) {
					// Val parses the leading number of the displayed text, so blank or non-numeric
					// text gives 0.
					functionReturnValue = Conversion.Val(flx_Entry.GetDataDisplay(rowFindRow, "rate"));
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exc = ex;
				Exceptions(exc.Message, "GetTakaRate");
				ProjectData.ClearProjectError();
			}
				return functionReturnValue;
		}
		
		/// <summary>
		/// Function to return Taka Amount of a row in taka wise challan
		/// </summary>
		double GetTakaAmount(int pTakarow)
		{
			double functionReturnValue = 0;
			
			try {
				// Same lookup as GetTakaRate, but reads the Amount column.
				int rowFindRow = flx_Entry.FindRow(Convert.ToString(pTakarow), 1, flx_Entry.Cols["TAKA"].Index, false, true, false);
				if (!(rowFindRow < 0)) {
					functionReturnValue = Conversion.Val(flx_Entry.GetDataDisplay(rowFindRow, "Amount"));
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				Exception exc = ex;
				Exceptions(exc.Message, "GetTakaAmount");
				ProjectData.ClearProjectError();
			}
				return functionReturnValue;
		}
		
		public C1.Win.C1FlexGrid.C1FlexGrid ITEM_GRID {
			get { return COPY_GRD; }
			set { COPY_GRD = value; }
		}


		private void PrepareBillCopy()
		{
			// Without a source grid nothing happens and the current rows remain.
			if (!Information.IsNothing(COPY_GRD)) {
				int rowAdd;
				rowAdd = 0;
				// Keeps only the header row, so copied rows replace the existing entries rather
				// than adding to them.
				flx_Entry.Rows.Count = 1;
				var copyGrid = COPY_GRD;
				
				int loopTo = copyGrid.Rows.Count - 1;
				// Starts at 1 so the source header row is not copied.
				for (int intRow = 1; intRow <= loopTo; intRow++) {
					rowAdd = flx_Entry.Rows.Add().Index;
					
					int loopTo1 = copyGrid.Cols.Count - 1;
					for (int intCol = 0; intCol <= loopTo1; intCol++)
						flx_Entry[rowAdd, copyGrid.Cols[intCol].Name] = copyGrid.GetDataDisplay(intRow, copyGrid.Cols[intCol].Name);
					// Recalculates each row as soon as it is filled.
					EvaluatateFormulaAndTotals(rowAdd, flx_Entry);
				}
			}
		}

		private void txt_job_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			string[] arrBillStyleOrder = Services.SetBillStyleOrder(txt_job.Text).Split(';');
			// Joins the first two ';'-separated parts, so the service result must contain at least
			// one ';'.
			txt_job.Text = arrBillStyleOrder[0] + arrBillStyleOrder[1];
			if (txt_job.Text.Trim().Length == 0) {
				ErrProvdr.SetError(txt_job, "Invalid Job Card Number.\r\nJob Card Number should be provided.");
			} else if (Services.EntryExist("billmaster", "lotno='" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_job.Text) + "' AND CoID=" + _CompanyID + " AND MenuType=" + _mnyType + " AND TrnasID<>" + Conversion.Val(txt_Bill.Tag), null, false) != 0) {
				ErrProvdr.SetError(txt_job, "Ambiguous Job Card Number detected.\r\nA Job Card Number, with this reference already exist.");
			} else {
				ErrProvdr.SetError(txt_job, "");
			}
		}
		
		private void btn_copybill_Click(System.Object sender, System.EventArgs e)
		{
			this.Cursor = Cursors.WaitCursor;
			jobworkoutfrm frmJobEntry = new jobworkoutfrm(this.MdiParent, Services.GetConnectedDatabaseName, _CompanyID, _AcYear, _UserID, _EPTemplateID);
			frmJobEntry.ITEM_GRID = flx_Entry;
			// The taka-wise flag is passed as 1 or 0.
			frmJobEntry.ShowMeNow(_mnuName, _mnuMasterAcID, _mnyType, _mnuAccountName, Convert.ToInt32(TAKAWISE_ENTRY ? "1" : "0"), REFERENCE_ACCOUNT_ID);
			this.Close();
			this.Cursor = Cursors.Default;
		}
		
		enum EumRefresh
		{
			/// <summary>
			/// Numbering starts at 1, so AccountList through Godown take the values 2 to 9.
			/// </summary>
			All = 1,
			AccountList,
			EntryType,
			ItemList,
			Broker,
			Transporter,
			Haste,
			Checker,
			Godown
		}
		
	}
}
