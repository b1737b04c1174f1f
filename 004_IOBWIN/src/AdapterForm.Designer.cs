namespace IOB_WIN
{
    partial class AdapterForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlTop = new System.Windows.Forms.FlowLayoutPanel();
            this.lblIN = new System.Windows.Forms.Label();
            this.lblSIN = new System.Windows.Forms.Label();
            this.lblOUT = new System.Windows.Forms.Label();
            this.lblSOUT = new System.Windows.Forms.Label();
            this.lblDataProc = new System.Windows.Forms.Label();
            this.tblMonitor = new System.Windows.Forms.TableLayoutPanel();
            this.lblMonitor0 = new System.Windows.Forms.Label();
            this.lblMonitor1 = new System.Windows.Forms.Label();
            this.lblMonitor2 = new System.Windows.Forms.Label();
            this.lblMonitor3 = new System.Windows.Forms.Label();
            this.txtMonitor0 = new System.Windows.Forms.TextBox();
            this.txtMonitor1 = new System.Windows.Forms.TextBox();
            this.txtMonitor2 = new System.Windows.Forms.TextBox();
            this.txtMonitor3 = new System.Windows.Forms.TextBox();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.lblCodIOB = new System.Windows.Forms.ToolStripStatusLabel();
            this.lblTipo = new System.Windows.Forms.ToolStripStatusLabel();
            this.lblComStats = new System.Windows.Forms.ToolStripStatusLabel();
            this.lblStatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.tmrBase = new System.Windows.Forms.Timer(this.components);
            this.tmrRunn = new System.Windows.Forms.Timer(this.components);
            this.tmrProg = new System.Windows.Forms.Timer(this.components);
            this.tmrOther = new System.Windows.Forms.Timer(this.components);
            this.tmrRestart = new System.Windows.Forms.Timer(this.components);
            this.pnlTop.SuspendLayout();
            this.tblMonitor.SuspendLayout();
            this.statusStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlTop
            // 
            this.pnlTop.Controls.Add(this.lblIN);
            this.pnlTop.Controls.Add(this.lblSIN);
            this.pnlTop.Controls.Add(this.lblOUT);
            this.pnlTop.Controls.Add(this.lblSOUT);
            this.pnlTop.Controls.Add(this.lblDataProc);
            this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlTop.Name = "pnlTop";
            this.pnlTop.Size = new System.Drawing.Size(800, 28);
            // 
            // lblIN
            // 
            this.lblIN.AutoSize = true;
            this.lblIN.Name = "lblIN";
            this.lblIN.Padding = new System.Windows.Forms.Padding(0, 4, 0, 0);
            this.lblIN.Text = "IN";
            // 
            // lblSIN
            // 
            this.lblSIN.BackColor = System.Drawing.Color.Gray;
            this.lblSIN.Name = "lblSIN";
            this.lblSIN.Size = new System.Drawing.Size(20, 20);
            // 
            // lblOUT
            // 
            this.lblOUT.AutoSize = true;
            this.lblOUT.Name = "lblOUT";
            this.lblOUT.Padding = new System.Windows.Forms.Padding(0, 4, 0, 0);
            this.lblOUT.Text = "OUT";
            // 
            // lblSOUT
            // 
            this.lblSOUT.BackColor = System.Drawing.Color.Gray;
            this.lblSOUT.Name = "lblSOUT";
            this.lblSOUT.Size = new System.Drawing.Size(20, 20);
            // 
            // lblDataProc
            // 
            this.lblDataProc.AutoSize = true;
            this.lblDataProc.Name = "lblDataProc";
            this.lblDataProc.Padding = new System.Windows.Forms.Padding(10, 4, 0, 0);
            this.lblDataProc.Text = "RAW: 0 --> IN: 0 --> OUT: 0";
            // 
            // tblMonitor
            // 
            this.tblMonitor.ColumnCount = 4;
            this.tblMonitor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15F));
            this.tblMonitor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.tblMonitor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40F));
            this.tblMonitor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.tblMonitor.Controls.Add(this.lblMonitor0, 0, 0);
            this.tblMonitor.Controls.Add(this.lblMonitor1, 1, 0);
            this.tblMonitor.Controls.Add(this.lblMonitor2, 2, 0);
            this.tblMonitor.Controls.Add(this.lblMonitor3, 3, 0);
            this.tblMonitor.Controls.Add(this.txtMonitor0, 0, 1);
            this.tblMonitor.Controls.Add(this.txtMonitor1, 1, 1);
            this.tblMonitor.Controls.Add(this.txtMonitor2, 2, 1);
            this.tblMonitor.Controls.Add(this.txtMonitor3, 3, 1);
            this.tblMonitor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tblMonitor.Name = "tblMonitor";
            this.tblMonitor.RowCount = 2;
            this.tblMonitor.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tblMonitor.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            // 
            // lblMonitor0..3
            // 
            this.lblMonitor0.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMonitor0.Name = "lblMonitor0";
            this.lblMonitor0.Text = "RAW";
            this.lblMonitor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMonitor1.Name = "lblMonitor1";
            this.lblMonitor1.Text = "SIGNAL-IN";
            this.lblMonitor2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMonitor2.Name = "lblMonitor2";
            this.lblMonitor2.Text = "URL OUT";
            this.lblMonitor3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMonitor3.Name = "lblMonitor3";
            this.lblMonitor3.Text = "FLOG";
            // 
            // txtMonitor0..3
            // 
            this.txtMonitor0.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtMonitor0.Multiline = true;
            this.txtMonitor0.Name = "txtMonitor0";
            this.txtMonitor0.ReadOnly = true;
            this.txtMonitor0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtMonitor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtMonitor1.Multiline = true;
            this.txtMonitor1.Name = "txtMonitor1";
            this.txtMonitor1.ReadOnly = true;
            this.txtMonitor1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtMonitor2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtMonitor2.Multiline = true;
            this.txtMonitor2.Name = "txtMonitor2";
            this.txtMonitor2.ReadOnly = true;
            this.txtMonitor2.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtMonitor2.WordWrap = false;
            this.txtMonitor3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtMonitor3.Multiline = true;
            this.txtMonitor3.Name = "txtMonitor3";
            this.txtMonitor3.ReadOnly = true;
            this.txtMonitor3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.lblCodIOB,
            this.lblTipo,
            this.lblComStats,
            this.lblStatus});
            this.statusStrip1.Name = "statusStrip1";
            // 
            // lblCodIOB
            // 
            this.lblCodIOB.Name = "lblCodIOB";
            this.lblCodIOB.Text = "---";
            // 
            // lblTipo
            // 
            this.lblTipo.Name = "lblTipo";
            this.lblTipo.Text = "...";
            // 
            // lblComStats
            // 
            this.lblComStats.Name = "lblComStats";
            this.lblComStats.Text = "";
            // 
            // lblStatus
            // 
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Spring = true;
            this.lblStatus.Text = "---";
            this.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // timers: BASE (ingressi), RUNN (override, contapezzi, allarmi), PROG (programma), OTHER (ODL, dati dinamici/sistema)
            // 
            this.tmrBase.Interval = 200;
            this.tmrBase.Tick += new System.EventHandler(this.tmrBase_Tick);
            this.tmrRunn.Interval = 1000;
            this.tmrRunn.Tick += new System.EventHandler(this.tmrRunn_Tick);
            this.tmrProg.Interval = 2000;
            this.tmrProg.Tick += new System.EventHandler(this.tmrProg_Tick);
            this.tmrOther.Interval = 5000;
            this.tmrOther.Tick += new System.EventHandler(this.tmrOther_Tick);
            this.tmrRestart.Tick += new System.EventHandler(this.tmrRestart_Tick);
            // 
            // AdapterForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(800, 300);
            this.Controls.Add(this.tblMonitor);
            this.Controls.Add(this.pnlTop);
            this.Controls.Add(this.statusStrip1);
            this.Name = "AdapterForm";
            this.Text = "AdapterForm";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AdapterForm_FormClosing);
            this.Load += new System.EventHandler(this.AdapterForm_Load);
            this.pnlTop.ResumeLayout(false);
            this.pnlTop.PerformLayout();
            this.tblMonitor.ResumeLayout(false);
            this.tblMonitor.PerformLayout();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.FlowLayoutPanel pnlTop;
        private System.Windows.Forms.Label lblIN;
        private System.Windows.Forms.Label lblSIN;
        private System.Windows.Forms.Label lblOUT;
        private System.Windows.Forms.Label lblSOUT;
        private System.Windows.Forms.Label lblDataProc;
        private System.Windows.Forms.TableLayoutPanel tblMonitor;
        private System.Windows.Forms.Label lblMonitor0;
        private System.Windows.Forms.Label lblMonitor1;
        private System.Windows.Forms.Label lblMonitor2;
        private System.Windows.Forms.Label lblMonitor3;
        private System.Windows.Forms.TextBox txtMonitor0;
        private System.Windows.Forms.TextBox txtMonitor1;
        private System.Windows.Forms.TextBox txtMonitor2;
        private System.Windows.Forms.TextBox txtMonitor3;
        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripStatusLabel lblCodIOB;
        private System.Windows.Forms.ToolStripStatusLabel lblTipo;
        private System.Windows.Forms.ToolStripStatusLabel lblComStats;
        private System.Windows.Forms.ToolStripStatusLabel lblStatus;
        private System.Windows.Forms.Timer tmrBase;
        private System.Windows.Forms.Timer tmrRunn;
        private System.Windows.Forms.Timer tmrProg;
        private System.Windows.Forms.Timer tmrOther;
        private System.Windows.Forms.Timer tmrRestart;
    }
}
