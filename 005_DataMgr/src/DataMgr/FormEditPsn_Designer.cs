/*
 * Builds every control of the personal data form and wires their events to handlers in the other
 * part of this class. The navigation list sits in Panel1 of splitContainer1 and the edit fields
 * sit in Panel2, below the awDbNavigate1 bar and the toolStrip1 buttons. Dispose releases the
 * components container, which holds toolTip1.
 */
namespace DataMgr
{
    partial class FormEditPsn
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            // When called from a finalizer, disposing is false, so managed components are left
            // alone.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormEditPsn));
            this.listNavigate = new System.Windows.Forms.ListBox();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.labelWeb = new System.Windows.Forms.Label();
            this.labelMail2 = new System.Windows.Forms.Label();
            this.labelMail1 = new System.Windows.Forms.Label();
            this.labelName2 = new System.Windows.Forms.Label();
            this.labelAddress = new System.Windows.Forms.Label();
            this.labelZip = new System.Windows.Forms.Label();
            this.buttonGetZip = new System.Windows.Forms.Button();
            this.labelId = new System.Windows.Forms.Label();
            this.textZip = new System.Windows.Forms.TextBox();
            this.labelItem2 = new System.Windows.Forms.Label();
            this.comboItem1 = new System.Windows.Forms.ComboBox();
            this.labelItem3 = new System.Windows.Forms.Label();
            this.labelOther = new System.Windows.Forms.Label();
            this.textName1 = new System.Windows.Forms.TextBox();
            this.textOther = new System.Windows.Forms.TextBox();
            this.labelTimestamp = new System.Windows.Forms.Label();
            this.textName2 = new System.Windows.Forms.TextBox();
            this.textId = new System.Windows.Forms.TextBox();
            this.labelName1 = new System.Windows.Forms.Label();
            this.textTimestamp = new System.Windows.Forms.TextBox();
            this.comboEditor = new System.Windows.Forms.ComboBox();
            this.labelEditor = new System.Windows.Forms.Label();
            this.textAddress1 = new System.Windows.Forms.TextBox();
            this.comboItem2 = new System.Windows.Forms.ComboBox();
            this.comboItem3 = new System.Windows.Forms.ComboBox();
            this.textTelephone1 = new System.Windows.Forms.TextBox();
            this.textTelephone2 = new System.Windows.Forms.TextBox();
            this.textTelephone3 = new System.Windows.Forms.TextBox();
            this.textMail1 = new System.Windows.Forms.TextBox();
            this.textMail2 = new System.Windows.Forms.TextBox();
            this.textWeb = new System.Windows.Forms.TextBox();
            this.buttonGetAddress = new System.Windows.Forms.Button();
            this.buttonMail1 = new System.Windows.Forms.Button();
            this.buttonMail2 = new System.Windows.Forms.Button();
            this.buttonWeb = new System.Windows.Forms.Button();
            this.labelTelephone1 = new System.Windows.Forms.Label();
            this.labelItem1 = new System.Windows.Forms.Label();
            this.labelTelephone2 = new System.Windows.Forms.Label();
            this.labelTelephone3 = new System.Windows.Forms.Label();
            this.textAddress2 = new System.Windows.Forms.TextBox();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButtonSearch = new System.Windows.Forms.ToolStripButton();
            this.toolStripSplitButtonPreview = new System.Windows.Forms.ToolStripSplitButton();
            this.menuPreview01 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuPreview02 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuPreview03 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuPreview04 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripButtonCSV = new System.Windows.Forms.ToolStripButton();
            this.awDbNavigate1 = new Telsano.Data.AwDbNavigate();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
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
            this.listNavigate.Size = new System.Drawing.Size(173, 436);
            this.listNavigate.TabIndex = 0;
            this.listNavigate.TabStop = false;
            this.listNavigate.Tag = "";
            // 
            // splitContainer1
            // 
            this.splitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.splitContainer1.IsSplitterFixed = true;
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
            this.splitContainer1.Panel2.Controls.Add(this.labelWeb);
            this.splitContainer1.Panel2.Controls.Add(this.labelMail2);
            this.splitContainer1.Panel2.Controls.Add(this.labelMail1);
            this.splitContainer1.Panel2.Controls.Add(this.labelName2);
            this.splitContainer1.Panel2.Controls.Add(this.labelAddress);
            this.splitContainer1.Panel2.Controls.Add(this.labelZip);
            this.splitContainer1.Panel2.Controls.Add(this.buttonGetZip);
            this.splitContainer1.Panel2.Controls.Add(this.labelId);
            this.splitContainer1.Panel2.Controls.Add(this.textZip);
            this.splitContainer1.Panel2.Controls.Add(this.labelItem2);
            this.splitContainer1.Panel2.Controls.Add(this.comboItem1);
            this.splitContainer1.Panel2.Controls.Add(this.labelItem3);
            this.splitContainer1.Panel2.Controls.Add(this.labelOther);
            this.splitContainer1.Panel2.Controls.Add(this.textName1);
            this.splitContainer1.Panel2.Controls.Add(this.textOther);
            this.splitContainer1.Panel2.Controls.Add(this.labelTimestamp);
            this.splitContainer1.Panel2.Controls.Add(this.textName2);
            this.splitContainer1.Panel2.Controls.Add(this.textId);
            this.splitContainer1.Panel2.Controls.Add(this.labelName1);
            this.splitContainer1.Panel2.Controls.Add(this.textTimestamp);
            this.splitContainer1.Panel2.Controls.Add(this.comboEditor);
            this.splitContainer1.Panel2.Controls.Add(this.labelEditor);
            this.splitContainer1.Panel2.Controls.Add(this.textAddress1);
            this.splitContainer1.Panel2.Controls.Add(this.comboItem2);
            this.splitContainer1.Panel2.Controls.Add(this.comboItem3);
            this.splitContainer1.Panel2.Controls.Add(this.textTelephone1);
            this.splitContainer1.Panel2.Controls.Add(this.textTelephone2);
            this.splitContainer1.Panel2.Controls.Add(this.textTelephone3);
            this.splitContainer1.Panel2.Controls.Add(this.textMail1);
            this.splitContainer1.Panel2.Controls.Add(this.textMail2);
            this.splitContainer1.Panel2.Controls.Add(this.textWeb);
            this.splitContainer1.Panel2.Controls.Add(this.buttonGetAddress);
            this.splitContainer1.Panel2.Controls.Add(this.buttonMail1);
            this.splitContainer1.Panel2.Controls.Add(this.buttonMail2);
            this.splitContainer1.Panel2.Controls.Add(this.buttonWeb);
            this.splitContainer1.Panel2.Controls.Add(this.labelTelephone1);
            this.splitContainer1.Panel2.Controls.Add(this.labelItem1);
            this.splitContainer1.Panel2.Controls.Add(this.labelTelephone2);
            this.splitContainer1.Panel2.Controls.Add(this.labelTelephone3);
            this.splitContainer1.Panel2.Controls.Add(this.textAddress2);
            this.splitContainer1.Size = new System.Drawing.Size(703, 466);
            this.splitContainer1.SplitterDistance = 203;
            this.splitContainer1.SplitterWidth = 1;
            this.splitContainer1.TabIndex = 2;
            this.splitContainer1.TabStop = false;
            // 
            // labelWeb
            // 
            this.labelWeb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelWeb.Location = new System.Drawing.Point(15, 265);
            this.labelWeb.Name = "labelWeb";
            this.labelWeb.Size = new System.Drawing.Size(90, 19);
            this.labelWeb.TabIndex = 25;
            this.labelWeb.Text = "Web";
            this.labelWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelMail2
            // 
            this.labelMail2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelMail2.Location = new System.Drawing.Point(15, 240);
            this.labelMail2.Name = "labelMail2";
            this.labelMail2.Size = new System.Drawing.Size(90, 19);
            this.labelMail2.TabIndex = 22;
            this.labelMail2.Text = "E-mail 2";
            this.labelMail2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelMail1
            // 
            this.labelMail1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelMail1.Location = new System.Drawing.Point(15, 215);
            this.labelMail1.Name = "labelMail1";
            this.labelMail1.Size = new System.Drawing.Size(90, 19);
            this.labelMail1.TabIndex = 19;
            this.labelMail1.Text = "E-mail 1";
            this.labelMail1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelName2
            // 
            this.labelName2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelName2.Location = new System.Drawing.Point(265, 40);
            this.labelName2.Name = "labelName2";
            this.labelName2.Size = new System.Drawing.Size(65, 19);
            this.labelName2.TabIndex = 4;
            this.labelName2.Text = "Nickname";
            this.labelName2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelAddress
            // 
            this.labelAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelAddress.Location = new System.Drawing.Point(16, 90);
            this.labelAddress.Name = "labelAddress";
            this.labelAddress.Size = new System.Drawing.Size(90, 44);
            this.labelAddress.TabIndex = 9;
            this.labelAddress.Text = "Address";
            this.labelAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelZip
            // 
            this.labelZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelZip.Location = new System.Drawing.Point(16, 65);
            this.labelZip.Name = "labelZip";
            this.labelZip.Size = new System.Drawing.Size(90, 19);
            this.labelZip.TabIndex = 6;
            this.labelZip.Text = "Zip Code";
            this.labelZip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // buttonGetZip
            // 
            this.buttonGetZip.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.buttonGetZip.Location = new System.Drawing.Point(263, 64);
            this.buttonGetZip.Name = "buttonGetZip";
            this.buttonGetZip.Size = new System.Drawing.Size(60, 21);
            this.buttonGetZip.TabIndex = 8;
            this.buttonGetZip.TabStop = false;
            this.buttonGetZip.Text = "Get";
            this.toolTip1.SetToolTip(this.buttonGetZip, "");
            this.buttonGetZip.Click += new System.EventHandler(this.buttonGetZip_Click);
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
            // textZip
            // 
            this.textZip.Location = new System.Drawing.Point(109, 65);
            this.textZip.Name = "textZip";
            this.textZip.Size = new System.Drawing.Size(150, 19);
            this.textZip.TabIndex = 7;
            // 
            // labelItem2
            // 
            this.labelItem2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelItem2.Location = new System.Drawing.Point(15, 316);
            this.labelItem2.Name = "labelItem2";
            this.labelItem2.Size = new System.Drawing.Size(90, 18);
            this.labelItem2.TabIndex = 30;
            this.labelItem2.Text = "Item 2";
            this.labelItem2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // comboItem1
            // 
            this.comboItem1.Location = new System.Drawing.Point(109, 290);
            this.comboItem1.MaxDropDownItems = 20;
            this.comboItem1.Name = "comboItem1";
            this.comboItem1.Size = new System.Drawing.Size(150, 20);
            this.comboItem1.TabIndex = 29;
            this.comboItem1.Leave += new System.EventHandler(this.comboData_Leave);
            // 
            // labelItem3
            // 
            this.labelItem3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelItem3.Location = new System.Drawing.Point(15, 341);
            this.labelItem3.Name = "labelItem3";
            this.labelItem3.Size = new System.Drawing.Size(90, 19);
            this.labelItem3.TabIndex = 32;
            this.labelItem3.Text = "Item 3";
            this.labelItem3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelOther
            // 
            this.labelOther.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelOther.Location = new System.Drawing.Point(15, 365);
            this.labelOther.Name = "labelOther";
            this.labelOther.Size = new System.Drawing.Size(90, 60);
            this.labelOther.TabIndex = 34;
            this.labelOther.Text = "Others";
            this.labelOther.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textName1
            // 
            this.textName1.Location = new System.Drawing.Point(109, 40);
            this.textName1.Name = "textName1";
            this.textName1.Size = new System.Drawing.Size(150, 19);
            this.textName1.TabIndex = 3;
            this.textName1.Tag = "";
            // 
            // textOther
            // 
            this.textOther.Location = new System.Drawing.Point(109, 365);
            this.textOther.Multiline = true;
            this.textOther.Name = "textOther";
            this.textOther.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.textOther.Size = new System.Drawing.Size(375, 60);
            this.textOther.TabIndex = 35;
            // 
            // labelTimestamp
            // 
            this.labelTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelTimestamp.Location = new System.Drawing.Point(265, 432);
            this.labelTimestamp.Name = "labelTimestamp";
            this.labelTimestamp.Size = new System.Drawing.Size(90, 19);
            this.labelTimestamp.TabIndex = 38;
            this.labelTimestamp.Text = "Edit Date";
            this.labelTimestamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textName2
            // 
            this.textName2.Location = new System.Drawing.Point(333, 40);
            this.textName2.Name = "textName2";
            this.textName2.Size = new System.Drawing.Size(150, 19);
            this.textName2.TabIndex = 5;
            this.textName2.Tag = "";
            // 
            // textId
            // 
            this.textId.BackColor = System.Drawing.SystemColors.Window;
            this.textId.Location = new System.Drawing.Point(109, 15);
            this.textId.Name = "textId";
            this.textId.ReadOnly = true;
            this.textId.Size = new System.Drawing.Size(150, 19);
            this.textId.TabIndex = 1;
            this.textId.TabStop = false;
            this.textId.Tag = "";
            // 
            // labelName1
            // 
            this.labelName1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelName1.Location = new System.Drawing.Point(15, 40);
            this.labelName1.Name = "labelName1";
            this.labelName1.Size = new System.Drawing.Size(90, 19);
            this.labelName1.TabIndex = 2;
            this.labelName1.Text = "Name";
            this.labelName1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textTimestamp
            // 
            this.textTimestamp.BackColor = System.Drawing.SystemColors.Window;
            this.textTimestamp.ForeColor = System.Drawing.SystemColors.WindowText;
            this.textTimestamp.Location = new System.Drawing.Point(358, 432);
            this.textTimestamp.Name = "textTimestamp";
            this.textTimestamp.ReadOnly = true;
            this.textTimestamp.Size = new System.Drawing.Size(125, 19);
            this.textTimestamp.TabIndex = 39;
            this.textTimestamp.TabStop = false;
            // 
            // comboEditor
            // 
            this.comboEditor.BackColor = System.Drawing.SystemColors.Window;
            this.comboEditor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple;
            this.comboEditor.ForeColor = System.Drawing.SystemColors.WindowText;
            this.comboEditor.Location = new System.Drawing.Point(109, 431);
            this.comboEditor.Name = "comboEditor";
            this.comboEditor.Size = new System.Drawing.Size(150, 20);
            this.comboEditor.TabIndex = 37;
            this.comboEditor.TabStop = false;
            // 
            // labelEditor
            // 
            this.labelEditor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelEditor.Location = new System.Drawing.Point(15, 432);
            this.labelEditor.Name = "labelEditor";
            this.labelEditor.Size = new System.Drawing.Size(90, 19);
            this.labelEditor.TabIndex = 36;
            this.labelEditor.Text = "Editor";
            this.labelEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textAddress1
            // 
            this.textAddress1.Location = new System.Drawing.Point(109, 90);
            this.textAddress1.Name = "textAddress1";
            this.textAddress1.Size = new System.Drawing.Size(310, 19);
            this.textAddress1.TabIndex = 10;
            // 
            // comboItem2
            // 
            this.comboItem2.Location = new System.Drawing.Point(109, 315);
            this.comboItem2.MaxDropDownItems = 20;
            this.comboItem2.Name = "comboItem2";
            this.comboItem2.Size = new System.Drawing.Size(150, 20);
            this.comboItem2.TabIndex = 31;
            this.comboItem2.Leave += new System.EventHandler(this.comboData_Leave);
            // 
            // comboItem3
            // 
            this.comboItem3.Location = new System.Drawing.Point(109, 340);
            this.comboItem3.MaxDropDownItems = 20;
            this.comboItem3.Name = "comboItem3";
            this.comboItem3.Size = new System.Drawing.Size(150, 20);
            this.comboItem3.TabIndex = 33;
            this.comboItem3.Leave += new System.EventHandler(this.comboData_Leave);
            // 
            // textTelephone1
            // 
            this.textTelephone1.Location = new System.Drawing.Point(109, 140);
            this.textTelephone1.Name = "textTelephone1";
            this.textTelephone1.Size = new System.Drawing.Size(150, 19);
            this.textTelephone1.TabIndex = 14;
            // 
            // textTelephone2
            // 
            this.textTelephone2.Location = new System.Drawing.Point(109, 165);
            this.textTelephone2.Name = "textTelephone2";
            this.textTelephone2.Size = new System.Drawing.Size(150, 19);
            this.textTelephone2.TabIndex = 16;
            // 
            // textTelephone3
            // 
            this.textTelephone3.Location = new System.Drawing.Point(109, 190);
            this.textTelephone3.Name = "textTelephone3";
            this.textTelephone3.Size = new System.Drawing.Size(150, 19);
            this.textTelephone3.TabIndex = 18;
            // 
            // textMail1
            // 
            this.textMail1.Location = new System.Drawing.Point(109, 215);
            this.textMail1.Name = "textMail1";
            this.textMail1.Size = new System.Drawing.Size(310, 19);
            this.textMail1.TabIndex = 20;
            // 
            // textMail2
            // 
            this.textMail2.Location = new System.Drawing.Point(109, 240);
            this.textMail2.Name = "textMail2";
            this.textMail2.Size = new System.Drawing.Size(310, 19);
            this.textMail2.TabIndex = 23;
            // 
            // textWeb
            // 
            this.textWeb.Location = new System.Drawing.Point(109, 265);
            this.textWeb.Name = "textWeb";
            this.textWeb.Size = new System.Drawing.Size(310, 19);
            this.textWeb.TabIndex = 26;
            // 
            // buttonGetAddress
            // 
            this.buttonGetAddress.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.buttonGetAddress.Location = new System.Drawing.Point(423, 89);
            this.buttonGetAddress.Name = "buttonGetAddress";
            this.buttonGetAddress.Size = new System.Drawing.Size(60, 44);
            this.buttonGetAddress.TabIndex = 12;
            this.buttonGetAddress.TabStop = false;
            this.buttonGetAddress.Text = "Get";
            this.toolTip1.SetToolTip(this.buttonGetAddress, "");
            this.buttonGetAddress.Click += new System.EventHandler(this.buttonGetAddress_Click);
            // 
            // buttonMail1
            // 
            this.buttonMail1.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.buttonMail1.Location = new System.Drawing.Point(423, 213);
            this.buttonMail1.Name = "buttonMail1";
            this.buttonMail1.Size = new System.Drawing.Size(60, 21);
            this.buttonMail1.TabIndex = 21;
            this.buttonMail1.TabStop = false;
            this.buttonMail1.Text = "Mailer";
            this.toolTip1.SetToolTip(this.buttonMail1, "Start Mailer");
            this.buttonMail1.Click += new System.EventHandler(this.buttonMail1_Click);
            // 
            // buttonMail2
            // 
            this.buttonMail2.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.buttonMail2.Location = new System.Drawing.Point(423, 238);
            this.buttonMail2.Name = "buttonMail2";
            this.buttonMail2.Size = new System.Drawing.Size(60, 21);
            this.buttonMail2.TabIndex = 24;
            this.buttonMail2.TabStop = false;
            this.buttonMail2.Text = "Mailer";
            this.toolTip1.SetToolTip(this.buttonMail2, "Start Mailer");
            this.buttonMail2.Click += new System.EventHandler(this.buttonMail2_Click);
            // 
            // buttonWeb
            // 
            this.buttonWeb.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.buttonWeb.Location = new System.Drawing.Point(423, 263);
            this.buttonWeb.Name = "buttonWeb";
            this.buttonWeb.Size = new System.Drawing.Size(60, 21);
            this.buttonWeb.TabIndex = 27;
            this.buttonWeb.TabStop = false;
            this.buttonWeb.Text = "Browser";
            this.toolTip1.SetToolTip(this.buttonWeb, "Start Browser");
            this.buttonWeb.Click += new System.EventHandler(this.buttonWeb_Click);
            // 
            // labelTelephone1
            // 
            this.labelTelephone1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelTelephone1.Location = new System.Drawing.Point(15, 140);
            this.labelTelephone1.Name = "labelTelephone1";
            this.labelTelephone1.Size = new System.Drawing.Size(90, 19);
            this.labelTelephone1.TabIndex = 13;
            this.labelTelephone1.Text = "Phone 1";
            this.labelTelephone1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelItem1
            // 
            this.labelItem1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelItem1.Location = new System.Drawing.Point(15, 291);
            this.labelItem1.Name = "labelItem1";
            this.labelItem1.Size = new System.Drawing.Size(90, 18);
            this.labelItem1.TabIndex = 28;
            this.labelItem1.Text = "Item 1";
            this.labelItem1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelTelephone2
            // 
            this.labelTelephone2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelTelephone2.Location = new System.Drawing.Point(15, 165);
            this.labelTelephone2.Name = "labelTelephone2";
            this.labelTelephone2.Size = new System.Drawing.Size(90, 19);
            this.labelTelephone2.TabIndex = 15;
            this.labelTelephone2.Text = "Phone 2";
            this.labelTelephone2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelTelephone3
            // 
            this.labelTelephone3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.labelTelephone3.Location = new System.Drawing.Point(15, 190);
            this.labelTelephone3.Name = "labelTelephone3";
            this.labelTelephone3.Size = new System.Drawing.Size(90, 19);
            this.labelTelephone3.TabIndex = 17;
            this.labelTelephone3.Text = "Phone 3";
            this.labelTelephone3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textAddress2
            // 
            this.textAddress2.Location = new System.Drawing.Point(109, 115);
            this.textAddress2.Name = "textAddress2";
            this.textAddress2.Size = new System.Drawing.Size(310, 19);
            this.textAddress2.TabIndex = 11;
            // 
            // toolStrip1
            // 
            this.toolStrip1.Dock = System.Windows.Forms.DockStyle.None;
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripSeparator1,
            this.toolStripButtonSearch,
            this.toolStripSplitButtonPreview,
            this.toolStripButtonCSV});
            this.toolStrip1.Location = new System.Drawing.Point(487, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.toolStrip1.Size = new System.Drawing.Size(87, 25);
            this.toolStrip1.TabIndex = 1;
            this.toolStrip1.Text = "toolStrip1";
            this.toolStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolStrip1_ItemClicked);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripButtonSearch
            // 
            this.toolStripButtonSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonSearch.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonSearch.Image")));
            this.toolStripButtonSearch.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonSearch.Name = "toolStripButtonSearch";
            this.toolStripButtonSearch.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonSearch.ToolTipText = "Search in Detail";
            // 
            // toolStripSplitButtonPreview
            // 
            this.toolStripSplitButtonPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripSplitButtonPreview.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuPreview01,
            this.menuPreview02,
            this.menuPreview03,
            this.menuPreview04});
            this.toolStripSplitButtonPreview.Image = ((System.Drawing.Image)(resources.GetObject("toolStripSplitButtonPreview.Image")));
            this.toolStripSplitButtonPreview.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripSplitButtonPreview.Name = "toolStripSplitButtonPreview";
            this.toolStripSplitButtonPreview.Size = new System.Drawing.Size(32, 22);
            this.toolStripSplitButtonPreview.ToolTipText = "Preview";
            this.toolStripSplitButtonPreview.DropDownItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolStripSplitButtonPreview_DropDownItemClicked);
            // 
            // menuPreview01
            // 
            this.menuPreview01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.menuPreview01.Name = "menuPreview01";
            this.menuPreview01.Size = new System.Drawing.Size(382, 22);
            this.menuPreview01.Text = "&Personal Data List";
            // 
            // menuPreview02
            // 
            this.menuPreview02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.menuPreview02.Name = "menuPreview02";
            this.menuPreview02.Size = new System.Drawing.Size(382, 22);
            this.menuPreview02.Text = "List by Item &1";
            // 
            // menuPreview03
            // 
            this.menuPreview03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.menuPreview03.Name = "menuPreview03";
            this.menuPreview03.Size = new System.Drawing.Size(382, 22);
            this.menuPreview03.Text = "List by Item &2";
            // 
            // menuPreview04
            // 
            this.menuPreview04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.menuPreview04.Name = "menuPreview04";
            this.menuPreview04.Size = new System.Drawing.Size(382, 22);
            this.menuPreview04.Text = "List by Item &3";
            // 
            // toolStripButtonCSV
            // 
            this.toolStripButtonCSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonCSV.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonCSV.Image")));
            this.toolStripButtonCSV.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonCSV.Name = "toolStripButtonCSV";
            this.toolStripButtonCSV.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonCSV.ToolTipText = "CSV Output";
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
            this.awDbNavigate1.Size = new System.Drawing.Size(704, 25);
            this.awDbNavigate1.SortEnabled = false;
            this.awDbNavigate1.SortText = "";
            this.awDbNavigate1.TabIndex = 0;
            this.awDbNavigate1.NavigateRequested += new Telsano.Data.AwNavigateRequestedEventHandler(this.awDbNavigate1_NavigateRequested);
            this.awDbNavigate1.NavigateCompleted += new Telsano.Data.AwNavigateCompletedEventHandler(this.awDbNavigate1_NavigateCompleted);
            // 
            // FormEditPsn
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(704, 492);
            this.Controls.Add(this.toolStrip1);
            this.Controls.Add(this.awDbNavigate1);
            this.Controls.Add(this.splitContainer1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.Name = "FormEditPsn";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Personal Data";
            this.Load += new System.EventHandler(this.FormEditPsn_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormEditPsn_FormClosing);
            this.Resize += new System.EventHandler(this.FormEditPsn_Resize);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout(false);
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        /// <summary>
        /// The navigate requested and completed events of awDbNavigate1 supply the new ID, the
        /// editor ID and the timestamp, and refresh the control state.
        /// </summary>
        private Telsano.Data.AwDbNavigate awDbNavigate1;
        private System.Windows.Forms.ListBox listNavigate;
        /// <summary>
        /// setupControlsState disables splitContainer1 and every text box and combo box in Panel2
        /// when the view is empty. The Load handler restores SplitterDistance from the ini file.
        /// </summary>
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.Label labelWeb;
        private System.Windows.Forms.Label labelMail2;
        private System.Windows.Forms.Label labelMail1;
        private System.Windows.Forms.Label labelName2;
        private System.Windows.Forms.Label labelAddress;
        private System.Windows.Forms.Label labelZip;
        private System.Windows.Forms.Button buttonGetZip;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.Label labelId;
        private System.Windows.Forms.TextBox textZip;
        private System.Windows.Forms.Label labelItem2;
        /// <summary>
        /// All three item combos share comboData_Leave, which sets the flag that forces an update
        /// before the next search.
        /// </summary>
        private System.Windows.Forms.ComboBox comboItem1;
        private System.Windows.Forms.Label labelItem3;
        private System.Windows.Forms.Label labelOther;
        private System.Windows.Forms.TextBox textName1;
        private System.Windows.Forms.TextBox textOther;
        private System.Windows.Forms.Label labelTimestamp;
        private System.Windows.Forms.TextBox textName2;
        private System.Windows.Forms.TextBox textId;
        private System.Windows.Forms.Label labelName1;
        private System.Windows.Forms.TextBox textTimestamp;
        /// <summary>
        /// comboEditor has no Leave handler, and the navigate request handler writes the current
        /// editor ID into psn_editor_id.
        /// </summary>
        private System.Windows.Forms.ComboBox comboEditor;
        private System.Windows.Forms.Label labelEditor;
        private System.Windows.Forms.TextBox textAddress1;
        private System.Windows.Forms.ComboBox comboItem2;
        private System.Windows.Forms.ComboBox comboItem3;
        private System.Windows.Forms.TextBox textTelephone1;
        private System.Windows.Forms.TextBox textTelephone2;
        private System.Windows.Forms.TextBox textTelephone3;
        private System.Windows.Forms.TextBox textMail1;
        private System.Windows.Forms.TextBox textMail2;
        private System.Windows.Forms.TextBox textWeb;
        private System.Windows.Forms.Button buttonGetAddress;
        private System.Windows.Forms.Button buttonMail1;
        private System.Windows.Forms.Button buttonMail2;
        private System.Windows.Forms.Button buttonWeb;
        private System.Windows.Forms.Label labelTelephone1;
        private System.Windows.Forms.Label labelItem1;
        private System.Windows.Forms.Label labelTelephone2;
        private System.Windows.Forms.Label labelTelephone3;
        private System.Windows.Forms.TextBox textAddress2;
        /// <summary>
        /// The ItemClicked handler switches on item index: the separator is 0, Search is 1, Preview
        /// is 2 and CSV is 3. Reordering the items changes which action runs.
        /// </summary>
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton toolStripButtonSearch;
        private System.Windows.Forms.ToolStripSplitButton toolStripSplitButtonPreview;
        private System.Windows.Forms.ToolStripButton toolStripButtonCSV;
        private System.Windows.Forms.ToolStripMenuItem menuPreview01;
        private System.Windows.Forms.ToolStripMenuItem menuPreview02;
        private System.Windows.Forms.ToolStripMenuItem menuPreview03;
        private System.Windows.Forms.ToolStripMenuItem menuPreview04;
    }
}
