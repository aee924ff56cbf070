/*
 * A two-bar wait window; the constructor sets the range of the lower bar only, so PBMain keeps the
 * default 0 to 100.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace Utility {
	// Progress window with two bars, shown by ShowDualProgressBar_Dynamic: PBMain/lblMain follow the
	// steps of the whole job, PB/lblStatus the rows of the current step (TotalRows at the start).
	public partial class frmDualProgressBar : Form {
		public ProgressBar PBMain;
		public Label lblMain;
		public ProgressBar PB;
		public Label lblStatus;

		public frmDualProgressBar(int TotalRows, string txt) {
			// Must run first: the bars and labels are null until it creates them.
			InitializeComponent();
			PB.Minimum = 0;
			PB.Maximum = TotalRows;
			PB.Value = 0;
			lblStatus.Text = txt;
		}

		// Position of the current step's bar.
		public int Value {
			get { return PB.Value; }
			// A value outside 0 to TotalRows throws, as ProgressBar.Value does.
			set { PB.Value = value; }
		}

		private void InitializeComponent() {
			this.lblMain = new Label();
			this.PBMain = new ProgressBar();
			this.lblStatus = new Label();
			this.PB = new ProgressBar();
			this.SuspendLayout();
			//
			// lblMain
			//
			this.lblMain.Location = new Point(12, 9);
			this.lblMain.Name = "lblMain";
			this.lblMain.Size = new Size(336, 20);
			this.lblMain.TextAlign = ContentAlignment.MiddleLeft;
			//
			// PBMain
			//
			this.PBMain.Location = new Point(12, 32);
			this.PBMain.Name = "PBMain";
			this.PBMain.Size = new Size(336, 22);
			this.PBMain.Style = ProgressBarStyle.Continuous;
			//
			// lblStatus
			//
			this.lblStatus.Location = new Point(12, 62);
			this.lblStatus.Name = "lblStatus";
			this.lblStatus.Size = new Size(336, 20);
			this.lblStatus.TextAlign = ContentAlignment.MiddleLeft;
			//
			// PB
			//
			this.PB.Location = new Point(12, 85);
			this.PB.Name = "PB";
			this.PB.Size = new Size(336, 22);
			this.PB.Style = ProgressBarStyle.Continuous;
			//
			// frmDualProgressBar
			//
			this.ClientSize = new Size(360, 120);
			this.Controls.Add(this.PB);
			this.Controls.Add(this.lblStatus);
			this.Controls.Add(this.PBMain);
			this.Controls.Add(this.lblMain);
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.ControlBox = false;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmDualProgressBar";
			this.Text = "Please wait...";
			this.ResumeLayout(false);
		}
	}
}
