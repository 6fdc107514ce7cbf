namespace EasyUpdateDll {
    partial class frmList {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmList));
            this.txtDesc = new System.Windows.Forms.RichTextBox();
            this.ListProg = new System.Windows.Forms.ListView();
            this.Col_Name = new System.Windows.Forms.ColumnHeader();
            this.Col_Author = new System.Windows.Forms.ColumnHeader();
            this.Col_Version = new System.Windows.Forms.ColumnHeader();
            this.Col_Need = new System.Windows.Forms.ColumnHeader();
            this.linkProg = new System.Windows.Forms.LinkLabel();
            this.cmdDownload = new System.Windows.Forms.Button();
            this.ProgressStatut = new System.Windows.Forms.ProgressBar();
            this.txtStatut = new System.Windows.Forms.Label();
            this.picFR = new System.Windows.Forms.PictureBox();
            this.picDE = new System.Windows.Forms.PictureBox();
            this.picUK = new System.Windows.Forms.PictureBox();
            this.picNL = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.picFR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picDE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picUK)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picNL)).BeginInit();
            this.SuspendLayout();
            // 
            // txtDesc
            // 
            this.txtDesc.BackColor = System.Drawing.SystemColors.ActiveCaptionText;
            this.txtDesc.Location = new System.Drawing.Point(469, 21);
            this.txtDesc.Name = "txtDesc";
            this.txtDesc.ReadOnly = true;
            this.txtDesc.Size = new System.Drawing.Size(219, 255);
            this.txtDesc.TabIndex = 0;
            this.txtDesc.Text = "";
            // 
            // ListProg
            // 
            this.ListProg.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.Col_Name,
            this.Col_Author,
            this.Col_Version,
            this.Col_Need});
            this.ListProg.FullRowSelect = true;
            this.ListProg.GridLines = true;
            this.ListProg.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.ListProg.HideSelection = false;
            this.ListProg.Location = new System.Drawing.Point(20, 21);
            this.ListProg.MultiSelect = false;
            this.ListProg.Name = "ListProg";
            this.ListProg.Size = new System.Drawing.Size(431, 301);
            this.ListProg.TabIndex = 1;
            this.ListProg.UseCompatibleStateImageBehavior = false;
            this.ListProg.View = System.Windows.Forms.View.Details;
            this.ListProg.SelectedIndexChanged += new System.EventHandler(this.ListProg_SelectedIndexChanged);
            // 
            // Col_Name
            // 
            this.Col_Name.Text = "Name";
            this.Col_Name.Width = 208;
            // 
            // Col_Author
            // 
            this.Col_Author.DisplayIndex = 2;
            this.Col_Author.Text = "Author";
            this.Col_Author.Width = 50;
            // 
            // Col_Version
            // 
            this.Col_Version.DisplayIndex = 1;
            this.Col_Version.Text = "Version";
            this.Col_Version.Width = 93;
            // 
            // Col_Need
            // 
            this.Col_Need.Text = "";
            this.Col_Need.Width = 76;
            // 
            // linkProg
            // 
            this.linkProg.AutoSize = true;
            this.linkProg.LinkColor = System.Drawing.Color.Green;
            this.linkProg.Location = new System.Drawing.Point(466, 279);
            this.linkProg.Name = "linkProg";
            this.linkProg.Size = new System.Drawing.Size(83, 13);
            this.linkProg.TabIndex = 2;
            this.linkProg.TabStop = true;
            this.linkProg.Text = "Visit the website";
            this.linkProg.VisitedLinkColor = System.Drawing.Color.Green;
            this.linkProg.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkProg_LinkClicked);
            // 
            // cmdDownload
            // 
            this.cmdDownload.Enabled = false;
            this.cmdDownload.Location = new System.Drawing.Point(469, 309);
            this.cmdDownload.Name = "cmdDownload";
            this.cmdDownload.Size = new System.Drawing.Size(215, 30);
            this.cmdDownload.TabIndex = 3;
            this.cmdDownload.Text = "Download";
            this.cmdDownload.UseVisualStyleBackColor = true;
            this.cmdDownload.Click += new System.EventHandler(this.cmdDownload_Click);
            // 
            // ProgressStatut
            // 
            this.ProgressStatut.Location = new System.Drawing.Point(23, 331);
            this.ProgressStatut.Name = "ProgressStatut";
            this.ProgressStatut.Size = new System.Drawing.Size(256, 11);
            this.ProgressStatut.TabIndex = 4;
            // 
            // txtStatut
            // 
            this.txtStatut.AutoSize = true;
            this.txtStatut.Location = new System.Drawing.Point(285, 331);
            this.txtStatut.Name = "txtStatut";
            this.txtStatut.Size = new System.Drawing.Size(0, 13);
            this.txtStatut.TabIndex = 5;
            // 
            // picFR
            // 
            this.picFR.Image = global::EasyUpdateDll.Properties.Resources.flag_fr;
            this.picFR.Location = new System.Drawing.Point(566, 282);
            this.picFR.Name = "picFR";
            this.picFR.Size = new System.Drawing.Size(22, 15);
            this.picFR.TabIndex = 6;
            this.picFR.TabStop = false;
            this.picFR.Visible = false;
            // 
            // picDE
            // 
            this.picDE.Image = global::EasyUpdateDll.Properties.Resources.flag_de;
            this.picDE.Location = new System.Drawing.Point(594, 282);
            this.picDE.Name = "picDE";
            this.picDE.Size = new System.Drawing.Size(22, 15);
            this.picDE.TabIndex = 6;
            this.picDE.TabStop = false;
            this.picDE.Visible = false;
            // 
            // picUK
            // 
            this.picUK.Image = global::EasyUpdateDll.Properties.Resources.flag_uk;
            this.picUK.Location = new System.Drawing.Point(622, 282);
            this.picUK.Name = "picUK";
            this.picUK.Size = new System.Drawing.Size(22, 15);
            this.picUK.TabIndex = 6;
            this.picUK.TabStop = false;
            this.picUK.Visible = false;
            // 
            // picNL
            // 
            this.picNL.Image = global::EasyUpdateDll.Properties.Resources.flag_nl;
            this.picNL.Location = new System.Drawing.Point(650, 282);
            this.picNL.Name = "picNL";
            this.picNL.Size = new System.Drawing.Size(22, 15);
            this.picNL.TabIndex = 6;
            this.picNL.TabStop = false;
            this.picNL.Visible = false;
            // 
            // frmList
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(700, 352);
            this.Controls.Add(this.picNL);
            this.Controls.Add(this.picUK);
            this.Controls.Add(this.picDE);
            this.Controls.Add(this.picFR);
            this.Controls.Add(this.txtStatut);
            this.Controls.Add(this.ProgressStatut);
            this.Controls.Add(this.cmdDownload);
            this.Controls.Add(this.linkProg);
            this.Controls.Add(this.ListProg);
            this.Controls.Add(this.txtDesc);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frmList";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Easy Updater";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmList_FormClosing);
            this.Load += new System.EventHandler(this.frmList_Load);
            ((System.ComponentModel.ISupportInitialize)(this.picFR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picDE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picUK)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picNL)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.RichTextBox txtDesc;
        private System.Windows.Forms.ListView ListProg;
        private System.Windows.Forms.ColumnHeader Col_Name;
        private System.Windows.Forms.ColumnHeader Col_Version;
        private System.Windows.Forms.ColumnHeader Col_Author;
        private System.Windows.Forms.ColumnHeader Col_Need;
        private System.Windows.Forms.LinkLabel linkProg;
        private System.Windows.Forms.Button cmdDownload;
        private System.Windows.Forms.ProgressBar ProgressStatut;
        private System.Windows.Forms.Label txtStatut;
        private System.Windows.Forms.PictureBox picFR;
        private System.Windows.Forms.PictureBox picDE;
        private System.Windows.Forms.PictureBox picUK;
        private System.Windows.Forms.PictureBox picNL;
    }
}
