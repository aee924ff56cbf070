using System;
using System.Drawing;
using System.Windows.Forms;
namespace Utility {
	// Small progress window shown by ShowProgressBar_Dynamic while a long job runs:
	// PB counts the rows done out of TotalRows, lblStatus tells what is being done.
	public partial class frmProgressBar_Dynamic : Form {
		public ProgressBar PB;
		public Label lblStatus;

		// The bar's position.
		public int Value { get { return PB.Value; } set { PB.Value = value; } }

		public frmProgressBar_Dynamic(int TotalRows, string txt) {
			InitializeComponent();
			PB.Minimum = 0;
			PB.Maximum = TotalRows;
			PB.Value = 0;
			lblStatus.Text = txt;
		}

		private void InitializeComponent() {
			this.PB = new ProgressBar();
			this.lblStatus = new Label();
			this.SuspendLayout();
			//
			// lblStatus
			//
			this.lblStatus.Location = new Point(12, 9);
			this.lblStatus.Name = "lblStatus";
			this.lblStatus.Size = new Size(336, 20);
			this.lblStatus.TextAlign = ContentAlignment.MiddleLeft;
			//
			// PB
			//
			this.PB.Location = new Point(12, 34);
			this.PB.Name = "PB";
			this.PB.Size = new Size(336, 22);
			this.PB.Style = ProgressBarStyle.Continuous;
			//
			// frmProgressBar_Dynamic
			//
			this.ClientSize = new Size(360, 68);
			this.Controls.Add(this.PB);
			this.Controls.Add(this.lblStatus);
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.ControlBox = false;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmProgressBar_Dynamic";
			this.Text = "Please wait...";
			this.ResumeLayout(false);
		}
	}
}
