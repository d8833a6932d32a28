#pragma warning disable 1591
namespace DataMgr
{
    partial class FormEditItm
    {
        //-------------
        // Structure
        //-------------

        // Required designer variable.
        private System.ComponentModel.IContainer components = null;

        // Clean up any resources being used.
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        // Designer generated code
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormEditItm));
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.listNavigate = new System.Windows.Forms.ListBox();
            this.comboEditor = new System.Windows.Forms.ComboBox();
            this.labelEditor = new System.Windows.Forms.Label();
            this.labelTimestamp = new System.Windows.Forms.Label();
            this.textTimestamp = new System.Windows.Forms.TextBox();
            this.textName = new System.Windows.Forms.TextBox();
            this.textId = new System.Windows.Forms.TextBox();
            this.labelName = new System.Windows.Forms.Label();
            this.labelSort = new System.Windows.Forms.Label();
            this.labelId = new System.Windows.Forms.Label();
            this.textSort = new System.Windows.Forms.TextBox();
            this.awDbNavigate1 = new Telsano.Data.AwDbNavigate();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 25);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.listNavigate);
            this.splitContainer1.Panel1MinSize = 150;
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.comboEditor);
            this.splitContainer1.Panel2.Controls.Add(this.labelEditor);
            this.splitContainer1.Panel2.Controls.Add(this.labelTimestamp);
            this.splitContainer1.Panel2.Controls.Add(this.textTimestamp);
            this.splitContainer1.Panel2.Controls.Add(this.textName);
            this.splitContainer1.Panel2.Controls.Add(this.textId);
            this.splitContainer1.Panel2.Controls.Add(this.labelName);
            this.splitContainer1.Panel2.Controls.Add(this.labelSort);
            this.splitContainer1.Panel2.Controls.Add(this.labelId);
            this.splitContainer1.Panel2.Controls.Add(this.textSort);
            this.splitContainer1.Size = new System.Drawing.Size(592, 398);
            this.splitContainer1.SplitterDistance = 203;
            this.splitContainer1.SplitterWidth = 1;
            this.splitContainer1.TabIndex = 1;
            this.splitContainer1.TabStop = false;
            // 
            // listNavigate
            // 
            this.listNavigate.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.listNavigate.ItemHeight = 12;
            this.listNavigate.Location = new System.Drawing.Point(15, 15);
            this.listNavigate.Name = "listNavigate";
            this.listNavigate.ScrollAlwaysVisible = true;
            this.listNavigate.Size = new System.Drawing.Size(173, 364);
            this.listNavigate.TabIndex = 0;
            this.listNavigate.TabStop = false;
            this.listNavigate.Tag = "";
            // 
            // comboEditor
            // 
            this.comboEditor.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.comboEditor.BackColor = System.Drawing.SystemColors.Window;
            this.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple;
            this.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText;
            this.comboEditor.Location = new System.Drawing.Point(110, 89);
            this.comboEditor.Name = "comboEditor";
            this.comboEditor.Size = new System.Drawing.Size(260, 20);
            this.comboEditor.TabIndex = 7;
            this.comboEditor.TabStop = false;
            this.comboEditor.Leave += new System.EventHandler(this.comboData_Leave);
            // 
            // labelEditor
            // 
            this.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelEditor.Location = new System.Drawing.Point(15, 90);
            this.labelEditor.Name = "labelEditor";
            this.labelEditor.Size = new System.Drawing.Size(90, 19);
            this.labelEditor.TabIndex = 6;
            this.labelEditor.Text = "Editor";
            this.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelTimestamp
            // 
            this.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelTimestamp.Location = new System.Drawing.Point(15, 115);
            this.labelTimestamp.Name = "labelTimestamp";
            this.labelTimestamp.Size = new System.Drawing.Size(90, 19);
            this.labelTimestamp.TabIndex = 8;
            this.labelTimestamp.Text = "Edit Date";
            this.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textTimestamp
            // 
            this.textTimestamp.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textTimestamp.BackColor = System.Drawing.SystemColors.Window;
            this.textTimestamp.Location = new System.Drawing.Point(110, 115);
            this.textTimestamp.Name = "textTimestamp";
            this.textTimestamp.ReadOnly = true;
            this.textTimestamp.Size = new System.Drawing.Size(261, 19);
            this.textTimestamp.TabIndex = 9;
            this.textTimestamp.TabStop = false;
            // 
            // textName
            // 
            this.textName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textName.Location = new System.Drawing.Point(110, 40);
            this.textName.Name = "textName";
            this.textName.Size = new System.Drawing.Size(261, 19);
            this.textName.TabIndex = 3;
            this.textName.Tag = "";
            // 
            // textId
            // 
            this.textId.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textId.BackColor = System.Drawing.SystemColors.Window;
            this.textId.Location = new System.Drawing.Point(110, 15);
            this.textId.Name = "textId";
            this.textId.ReadOnly = true;
            this.textId.Size = new System.Drawing.Size(261, 19);
            this.textId.TabIndex = 1;
            this.textId.TabStop = false;
            this.textId.Tag = "";
            // 
            // labelName
            // 
            this.labelName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelName.Location = new System.Drawing.Point(15, 40);
            this.labelName.Name = "labelName";
            this.labelName.Size = new System.Drawing.Size(90, 19);
            this.labelName.TabIndex = 2;
            this.labelName.Text = "Item Name";
            this.labelName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelSort
            // 
            this.labelSort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelSort.Location = new System.Drawing.Point(15, 65);
            this.labelSort.Name = "labelSort";
            this.labelSort.Size = new System.Drawing.Size(90, 19);
            this.labelSort.TabIndex = 4;
            this.labelSort.Text = "Sort Text";
            this.labelSort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelId
            // 
            this.labelId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelId.Location = new System.Drawing.Point(15, 15);
            this.labelId.Name = "labelId";
            this.labelId.Size = new System.Drawing.Size(90, 19);
            this.labelId.TabIndex = 0;
            this.labelId.Text = "ID";
            this.labelId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textSort
            // 
            this.textSort.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textSort.Location = new System.Drawing.Point(110, 65);
            this.textSort.Name = "textSort";
            this.textSort.Size = new System.Drawing.Size(261, 19);
            this.textSort.TabIndex = 5;
            this.textSort.Tag = "";
            // 
            // awDbNavigate1
            // 
            this.awDbNavigate1.CurrentRowPosition = -1;
            this.awDbNavigate1.Location = new System.Drawing.Point(0, 0);
            this.awDbNavigate1.Name = "awDbNavigate1";
            this.awDbNavigate1.NavigateListBox = null;
            this.awDbNavigate1.RowCountDisplayText = "0";
            this.awDbNavigate1.RowNumberDisplayText = "0";
            this.awDbNavigate1.SearchColName = "";
            this.awDbNavigate1.SearchDisplayText = "";
            this.awDbNavigate1.Size = new System.Drawing.Size(592, 25);
            this.awDbNavigate1.SortEnabled = false;
            this.awDbNavigate1.SortText = "";
            this.awDbNavigate1.TabIndex = 0;
            this.awDbNavigate1.NavigateRequested += new Telsano.Data.AwNavigateRequestedEventHandler(this.awDbNavigate1_NavigateRequested);
            this.awDbNavigate1.NavigateCompleted += new Telsano.Data.AwNavigateCompletedEventHandler(this.awDbNavigate1_NavigateCompleted);
            // 
            // FormEditItm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(592, 423);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.awDbNavigate1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Name = "FormEditItm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Item Data";
            this.Load += new System.EventHandler(this.FormEditItm_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormEditItm_FormClosing);
            this.Resize += new System.EventHandler(this.FormEditItm_Resize);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

#pragma warning restore 1591

        //--------------
        // Variables
        //--------------
        private Telsano.Data.AwDbNavigate awDbNavigate1;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.ListBox listNavigate;
        private System.Windows.Forms.ComboBox comboEditor;
        private System.Windows.Forms.Label labelEditor;
        private System.Windows.Forms.Label labelTimestamp;
        private System.Windows.Forms.TextBox textTimestamp;
        private System.Windows.Forms.TextBox textName;
        private System.Windows.Forms.TextBox textId;
        private System.Windows.Forms.Label labelName;
        private System.Windows.Forms.Label labelSort;
        private System.Windows.Forms.Label labelId;
        private System.Windows.Forms.TextBox textSort;

        private string _itemGroupId;
        private System.Data.DataView _dv;
        private bool _comboValueChanged;

    }
}
