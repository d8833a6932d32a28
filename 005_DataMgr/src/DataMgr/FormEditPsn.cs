using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

using Telsano.Data;
using Telsano.IO;
using Telsano.Setting;
using Telsano.Utility;

namespace DataMgr
{
    /// <summary>
    /// Personal data editing form.
    /// </summary>
    public partial class FormEditPsn : Form
    {

        private DataView _dv;
        private bool _comboValueChanged;
        

        public FormEditPsn()
        {
            InitializeComponent();
        }


        #region Private procedure

        /// <summary>
        /// Set up data.
        /// </summary>
        private void setupData()
        {
            // Load a file of common data, if the data updated.
            AppCommon.LoadCommonData();

            // Generate a select query.
            string selectQuery = "SELECT *, ";
            // Each scalar subquery resolves one category ID to its display name; a row whose ID
            // has no match in itmtbl gets NULL here.
            selectQuery += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, ";
            selectQuery += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, ";
            selectQuery += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, ";
            // The sort columns come from the same lookup as the names, so they must keep the same
            // itm_id1 group as the matching name column above.
            selectQuery += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, ";
            selectQuery += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, ";
            selectQuery += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, ";
            // Editor names live in the same itmtbl table, under their own itm_id1 group.
            selectQuery += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor ";
            selectQuery += "FROM psntbl";
            
            // Specify for DbNabvigate.
            awDbNavigate1.BindData(AppCommon.SrcFileName, "psntbl", selectQuery);
            // All computed columns below are added to the table behind this view, so setupData
            // must run exactly once per form instance or the adds collide on duplicate names.
            _dv = awDbNavigate1.View;

            // Create a unjoined column as ID.
            DataColumn column1 = new DataColumn();
            column1.ColumnName = "x_psn_id";
            column1.DataType = typeof(string);
            // Gives the display ID as two parts joined by a hyphen, for example "7-00012". It is
            // read-only because it is an expression column.
            string expression1 = "psn_id1 + '-' + psn_id2";
            column1.Expression = expression1;
            _dv.Table.Columns.Add(column1);

            // Create a unjoined column as address.
            DataColumn column2 = new DataColumn();
            column2.ColumnName = "x_psn_address";
            column2.DataType = typeof(string);
            // The two address lines are concatenated with no separator between them.
            string expression2 = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')";
            column2.Expression = expression2;
            _dv.Table.Columns.Add(column2);

            // Create a unjoined column as filter.
            DataColumn column3 = new DataColumn();
            column3.ColumnName = "x_psn_filter";
            column3.DataType = typeof(string);
            // This expression refers to x_psn_id, so column1 must be added to the table before
            // this column.
            string expression3 = "x_psn_id";
            // The terms are joined with spaces so one search string can match any field. In a
            // DataColumn expression, a NULL term makes the whole sum NULL, so each term's NULL is
            // replaced with an empty string.
            expression3 += " + ' ' + ISNULL(psn_name1, '')";
            expression3 += " + ' ' + ISNULL(psn_name2, '')";
            expression3 += " + ' ' + ISNULL(psn_zip, '')";
            expression3 += " + ' ' + ISNULL(psn_address1, '')";
            expression3 += " + ' ' + ISNULL(psn_address2, '')";
            expression3 += " + ' ' + ISNULL(psn_phone1, '')";
            expression3 += " + ' ' + ISNULL(psn_phone2, '')";
            expression3 += " + ' ' + ISNULL(psn_phone3, '')";
            expression3 += " + ' ' + ISNULL(psn_mail1, '')";
            expression3 += " + ' ' + ISNULL(psn_mail2, '')";
            expression3 += " + ' ' + ISNULL(psn_website, '')";
            expression3 += " + ' ' + ISNULL(x_psn_itm1, '')";
            expression3 += " + ' ' + ISNULL(x_psn_itm2, '')";
            expression3 += " + ' ' + ISNULL(x_psn_itm3, '')";
            expression3 += " + ' ' + ISNULL(psn_other, '')";
            expression3 += " + ' ' + ISNULL(x_psn_editor, '')";
            column3.Expression = expression3;
            _dv.Table.Columns.Add(column3);

            // Sets the default value of the column.
            _dv.Table.Columns["psn_name1"].DefaultValue = "";
            _dv.Table.Columns["psn_name2"].DefaultValue = "";
            _dv.Table.Columns["psn_zip"].DefaultValue = "";
            _dv.Table.Columns["psn_address1"].DefaultValue = "";
            _dv.Table.Columns["psn_address2"].DefaultValue = "";
            _dv.Table.Columns["psn_phone1"].DefaultValue = "";
            _dv.Table.Columns["psn_phone2"].DefaultValue = "";
            _dv.Table.Columns["psn_phone3"].DefaultValue = "";
            _dv.Table.Columns["psn_mail1"].DefaultValue = "";
            _dv.Table.Columns["psn_mail2"].DefaultValue = "";
            _dv.Table.Columns["psn_website"].DefaultValue = "";
            // The category IDs default to "0" so a new row starts on a value and not NULL when the
            // combo boxes are bound by SelectedValue.
            _dv.Table.Columns["psn_itm1_id"].DefaultValue = "0";
            _dv.Table.Columns["psn_itm2_id"].DefaultValue = "0";
            _dv.Table.Columns["psn_itm3_id"].DefaultValue = "0";
            _dv.Table.Columns["psn_other"].DefaultValue = "";
            _dv.Table.Columns["psn_editor_id"].DefaultValue = "";

            // Setup the navigation control.
            awDbNavigate1.SearchColName = "x_psn_filter";
            // Rows with the same name are ordered by the composite ID, so the list order stays
            // stable.
            awDbNavigate1.SortText = "psn_name1, x_psn_id";
            // The navigator drives this list, and the list is bound to the same view below. Both
            // therefore share one currency position.
            awDbNavigate1.NavigateListBox = listNavigate;

            // Specify to bind to the navigation control.
            listNavigate.DataSource = _dv;
            listNavigate.DisplayMember = "psn_name1";

            // Specify to bind to each control.
            textId.DataBindings.Add("Text", _dv, "x_psn_id");
            textName1.DataBindings.Add("Text", _dv, "psn_name1");
            textName2.DataBindings.Add("Text", _dv, "psn_name2");
            textZip.DataBindings.Add("Text", _dv, "psn_zip");
            textAddress1.DataBindings.Add("Text", _dv, "psn_address1");
            textAddress2.DataBindings.Add("Text", _dv, "psn_address2");
            textTelephone1.DataBindings.Add("Text", _dv, "psn_phone1");
            textTelephone2.DataBindings.Add("Text", _dv, "psn_phone2");
            textTelephone3.DataBindings.Add("Text", _dv, "psn_phone3");
            textMail1.DataBindings.Add("Text", _dv, "psn_mail1");
            textMail2.DataBindings.Add("Text", _dv, "psn_mail2");
            textWeb.DataBindings.Add("Text", _dv, "psn_website");
            textOther.DataBindings.Add("Text", _dv, "psn_other");
            textTimestamp.DataBindings.Add("Text", _dv, "psn_timestamp");
            // The combo boxes bind SelectedValue to the stored ID, and ValueMember and
            // DisplayMember below map it to the name shown. The binding is added before the
            // DataSource is set.
            comboItem1.DataBindings.Add("SelectedValue", _dv, "psn_itm1_id");
            comboItem2.DataBindings.Add("SelectedValue", _dv, "psn_itm2_id");
            comboItem3.DataBindings.Add("SelectedValue", _dv, "psn_itm3_id");
            comboEditor.DataBindings.Add("SelectedValue", _dv, "psn_editor_id");

            // Generate a DataViewManager.
            DataViewManager dm = new DataViewManager(AppCommon.CommonDs);

            // Specify to bind to the combo boxes.
            comboItem1.DataSource = dm.CreateDataView(AppCommon.CommonDs.Tables["dtItm1"]);
            comboItem1.ValueMember = "itm_id2";
            comboItem1.DisplayMember = "itm_name1";
            comboItem2.DataSource = dm.CreateDataView(AppCommon.CommonDs.Tables["dtItm2"]);
            comboItem2.ValueMember = "itm_id2";
            comboItem2.DisplayMember = "itm_name1";
            comboItem3.DataSource = dm.CreateDataView(AppCommon.CommonDs.Tables["dtItm3"]);
            comboItem3.ValueMember = "itm_id2";
            comboItem3.DisplayMember = "itm_name1";
            comboEditor.DataSource = dm.CreateDataView(AppCommon.CommonDs.Tables["dtEditor"]);
            comboEditor.ValueMember = "itm_id2";
            comboEditor.DisplayMember = "itm_name1";
        }


        /// <summary>
        /// Get new ID.
        /// </summary>
        /// <returns></returns>
        private string getNewId()
        {
            // IDs start at 1. A stored maximum below 1 also restarts numbering at 1.
            const int INIT_VALUE = 1;

            //------------------------------
            // Generate a projection query
            //------------------------------
            string query;
            query = "SELECT MAX(psn_id2) ";
            query += "FROM psntbl ";
            // Numbering is per editor: the maximum is taken only over rows whose first ID part
            // equals the current editor ID. Single quotes are doubled so the ID cannot break the
            // SQL literal.
            query += "WHERE psn_id1 = '" + AppCommon.EditorId.ToString().Replace("'", "''") + "'";

            // Get the maximum value.
            AwDbData odlData = new AwDbData(AppCommon.SrcFileName);
            // MAX over zero rows gives DBNull, which the next branch treats as "no data".
            object obj = odlData.ExecuteScalar(query, true);
            int wkValue;

            // If there is no data, return initial value.
            if (obj == System.DBNull.Value)
            {
                wkValue = INIT_VALUE;
            }
            else
            {
                // Else if the value is smaller than the lower limit, 
                // return the initial value.
                wkValue = Convert.ToInt32(obj);
                if (wkValue < INIT_VALUE)
                {
                    wkValue = INIT_VALUE;
                }
                // Return the calculated value. 
                else
                {
                    wkValue = wkValue + 1;
                }
            }
            // Zero-padded to five digits, for example a maximum of "00041" gives "00042". Values
            // above 99999 produce longer strings.
            return wkValue.ToString("00000");
        }


        /// <summary>
        /// Check the data for delete.
        /// </summary>
        /// <returns></returns>
        private bool checkDataForDelete()
        {
            // Set the return value of OK (the process is executated).
            return true;
        }


        /// <summary>
        /// Output the current data to the CSV file.
        /// </summary>
        /// <param name="colsName">Projection column list</param>
        /// <param name="colsLabel">Projection label list</param>
        private void csvOut(string[] colsName, string[] colsLabel)
        {
            // Exit if no data.
            if (_dv.Count == 0)
            {
                string message1;
                message1 = "Target data do not exist.    ";
                MessageBox.Show(message1, "Confirmation",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);

                return;
            }

            // Save file dialog.
            string fileName;
            fileName = AwFileDialog.GetSaveFileName("Output File Name", "",
                "", "CSV File (*.csv)|*.csv");

            // Exit if the file name is empty.
            if (fileName == "")
            {
                return;
            }

            // Show the wait cursor.
            Cursor.Current = Cursors.WaitCursor;

            // Create a output file.
            StreamWriter sw = new StreamWriter(fileName, false,
                Encoding.Default);

            try
            {
                // Create a header.
                string wk;
                wk = "";
                for (int i = 0; i < colsLabel.Length; i++)
                {
                    string label = colsLabel[i];

                    // Replace some strings.
                    label = label.Replace("\r\n", " ");
                    label = label.Replace("\t", " ");
                    // Embedded double quotes are doubled, as CSV quoting requires, because every field
                    // is wrapped in quotes.
                    label = label.Replace("\"", "\"\"");

                    if (wk != "")
                    {
                        wk += ",";
                    }
                    wk += "\"" + label + "\"";
                }
                sw.WriteLine(wk);

                // Output data.
                for (int i = 0; i < _dv.Count; i++)
                {
                    wk = "";
                    for (int j = 0; j < colsName.Length; j++)
                    {
                        // DBNull values come out as an empty string.
                        string data = _dv[i][colsName[j]].ToString();

                        // Replace some strings.
                        data = data.Replace("\r\n", " ");
                        data = data.Replace("\t", " ");
                        data = data.Replace("\"", "\"\"");

                        if (wk != "")
                        {
                            wk += ",";
                        }
                        wk += "\"" + data + "\"";
                    }
                    sw.WriteLine(wk);
                }
            }
            finally
            {
                // Close the file.
                sw.Close();

                // Show the default cursor.
                Cursor.Current = Cursors.Default;
            }

            string message2;
            message2 = "Completed the output.    ";
            MessageBox.Show(message2, "Confirmation",
                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }


        /// <summary>
        /// Set up the control state.
        /// </summary>
        private void setupControlsState()
        {
            //----------------------------------------
            // Refer to the data and set the control 
            // state.
            //----------------------------------------
            bool dataExist = true;

            // If no data, close up data, set focus.
            if (_dv.Count == 0)
            {
                dataExist = false;

                awDbNavigate1.Focus();
            }

            // Set the enabled of the container.
            splitContainer1.Enabled = dataExist;

            // Set the enabled and color of the controls.
            foreach (Control ctrl in splitContainer1.Panel2.Controls)
            {
                // Only exact TextBox and ComboBox types are matched. Subclasses, labels and
                // buttons are left unchanged.
                if (ctrl.GetType() == typeof(TextBox) ||
                    ctrl.GetType() == typeof(ComboBox))
                {
                    ctrl.Enabled = dataExist;
                    if (dataExist)
                    {
                        ctrl.BackColor = SystemColors.Window;
                    }
                    else
                    {
                        ctrl.BackColor = SystemColors.Control;
                    }
                }
            }
        }


        /// <summary>
        /// Enables features per edition, matched on the exact edition name. Any other name leaves
        /// every control enabled.
        /// </summary>
        private void setupControlsState2()
        {
            //----------------------------------------
            // Control enable or disable by the 
            // edition information.
            //----------------------------------------
            switch (AppValue.EditionName)
            {
                case "Light Edition":
                    toolStripButtonSearch.Enabled = false;
                    toolStripSplitButtonPreview.Enabled = false;
                    toolStripButtonCSV.Enabled = false;
                    buttonGetZip.Enabled = false;
                    buttonGetAddress.Enabled = false;
                    buttonMail1.Enabled = false;
                    buttonMail2.Enabled = false;
                    buttonWeb.Enabled = false;
                    break;
                case "Standard Edition":
                    toolStripButtonSearch.Enabled = false;
                    toolStripSplitButtonPreview.Enabled = false;
                    break;
            }

            // Hide un-implemntation controls.
            buttonGetZip.Visible = false;
            buttonGetAddress.Visible = false;
        }

        #endregion

        #region Event procedure - Control Event

        /// <summary>
        /// Control.Load event handler.
        /// </summary>
        private void FormEditPsn_Load(object sender, EventArgs e)
        {
            // Load a file of common data, if the data updated.
            AppCommon.LoadCommonData();

            // Setup data.
            setupData();

            // Restore the form layout.
            AwFormSetting fs = new AwFormSetting();
            fs.RestoreLocation(this);
            fs.RestoreSize(this);

            // Restore the form layout for sf.
            AwIni ini = new AwIni();
            try
            {
                // A missing or unparsable INI value falls back to the designer distance. An
                // out-of-range value throws inside SplitContainer, and the empty catch swallows
                // that too.
                splitContainer1.SplitterDistance = int.Parse(
                    ini.GetValue(this.Name, "SplitterDistance",
                    splitContainer1.SplitterDistance.ToString()));
            }
            catch
            {
                // Do nothing.
            }
            // The minimum is set after the distance is restored, so a saved distance is not
            // rejected against the new minimum.
            splitContainer1.Panel2MinSize = 273;

            // Setup the controls state.
            setupControlsState();
            // The edition switch runs after the data-based state, so edition restrictions take
            // priority over "data exists".
            setupControlsState2();
        }


        /// <summary>
        /// Form.FormClosing event handler.
        /// </summary>
        private void FormEditPsn_FormClosing(object sender, FormClosingEventArgs e)
        {
            //------------------------------
            // Exit procedure.
            //------------------------------
            // Save the data of the current row.
            AwNavigateResult res;
            // Closing is cancelled if the pending row edit cannot be saved. The layout below is
            // still saved.
            res = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
            if (res == AwNavigateResult.Uncompleted)
            {
                e.Cancel = true;
            }

            // Save the form layout.
            AwFormSetting fs = new AwFormSetting();
            fs.SaveLocation(this);
            fs.SaveSize(this);

            // Save the form layout for sf.
            AwIni ini = new AwIni();
            // Saved only in the normal window state, so minimized sizes are not stored.
            if (this.WindowState == FormWindowState.Normal)
            {
                ini.WriteValue(this.Name, "SplitterDistance",
                    splitContainer1.SplitterDistance.ToString());
            }
        }


        private void FormEditPsn_Resize(object sender, EventArgs e)
        {
            //------------------------------
            // Restore the splitter distance.
            //------------------------------
            if (this.WindowState != FormWindowState.Minimized &&
                splitContainer1.SplitterDistance <= splitContainer1.Panel1MinSize)
            {
                splitContainer1.SplitterDistance = splitContainer1.Panel1MinSize;
            }
        }


        /// <summary>
        /// AwDbNavigate.NavigateRequested event handler.
        /// </summary>
        private void awDbNavigate1_NavigateRequested(object sender, AwNavigateRequestedEventArgs e)
        {
            // Always uptate the editor ID and the timestamp.
            e.CurrentRowModifyColsName = new string[]{
                "psn_editor_id", 
                "psn_timestamp"};
            // Every navigate request stamps the current row with this editor and the time, whether
            // or not anything changed.
            e.CurrentRowModifyColsValue = new object[]{
                AppCommon.EditorId,
                Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};

            //------------------------------
            // Process by the navigate type.
            //------------------------------
            switch (e.NavigateType)
            {
                case AwNavigateType.Add:
                    // Update a new ID.
                    e.NewRowModifyColsName = new string[]{
                        "psn_id1", 
                        "psn_id2", 
                        "psn_editor_id", 
                        "psn_timestamp"};
                    // A new row is owned by the current editor: the first ID part is the editor ID
                    // and the second part comes from getNewId.
                    e.NewRowModifyColsValue = new object[]{
                        AppCommon.EditorId, 
                        getNewId(), 
                        AppCommon.EditorId, 
                        Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};
                    break;

                case AwNavigateType.Delete:
                    // Process the specified data.
                    if (!checkDataForDelete())
                    {
                        e.Cancel = true;
                    }
                    break;

                case AwNavigateType.Search:
                    // Update the comboboxes by the changed data.
                    if (_comboValueChanged)
                    {
                        awDbNavigate1.Navigate(AwNavigateType.Update);
                        _comboValueChanged = false;
                    }
                    break;
            }
        }


        /// <summary>
        /// AwDbNavigate.NavigateCompleted event handler.
        /// </summary>
        private void awDbNavigate1_NavigateCompleted(object sender, AwNavigateCompletedEventArgs e)
        {
            //--------------------------------
            // Change the controls state.
            //--------------------------------
            setupControlsState();

            //------------------------------
            // Except by the navigate type.
            //------------------------------
            switch (e.NavigateType)
            {
                case AwNavigateType.Add:
                    // Focus moves to the name field so the user can type in a new record at once.
                    textName1.Focus();
                    break;
            }

            // Update the timestamp.
            if (e.DataState == AwDataState.CurrentRowEdited)
            {
                // Other forms that read the common data see this timestamp change and reload.
                AppCommon.UpdateCommonDataTimestamp();
            }
        }


        /// <summary>
        /// ComboBox.Leave event handler.
        /// </summary>
        private void comboData_Leave(object sender, EventArgs e)
        {
            //------------------------------
            // Process replace to the value 
            // when the new item is insterted.
            //------------------------------
            AwControlUtility.SetComboBoxMatchingItem((ComboBox)sender);

            //------------------------------
            // Flag that set to a value has 
            // changed.
            //------------------------------
            _comboValueChanged = true;
        }


        /// <summary>
        /// ToolStrip.ItemClicked event handler.
        /// </summary>
        private void toolStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            // Continue only when a dropdown button has not pressed to avoid redundant operation.
            if (e.ClickedItem == toolStripSplitButtonPreview && toolStripSplitButtonPreview.DropDownButtonPressed)
            {
                return;
            }

            //------------------------------
            // Update the data of the current row.
            //------------------------------
            // Return when update the current row is uncompleted.
            AwNavigateResult res;
            // Any pending edit is saved first, so the CSV output reflects what is on screen.
            res =awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
            if (res == AwNavigateResult.Uncompleted)
                return;

            // Show the wait cursor.
            Cursor.Current = Cursors.WaitCursor;

            //------------------------------
            // Process by the toolstrip widget.
            //------------------------------
            switch (toolStrip1.Items.IndexOf(e.ClickedItem))
            {
                case 3:     // CSV out.
                    // Specified of output column.
                    string[] colsName = new string[] {		
                        "x_psn_id", 
                        "psn_name1", 
                        "psn_name2", 
                        "psn_zip", 
                        "psn_address1", 
                        "psn_address2", 
                        "psn_phone1", 
                        "psn_phone2", 
                        "psn_phone3", 
                        "psn_mail1", 
                        "psn_mail2", 
                        "psn_website", 
                        "x_psn_itm1", 
                        "x_psn_itm2", 
                        "x_psn_itm3", 
                        "psn_other"
                    };
                    string[] colsLabel = new string[] {	
                        "ID", 
                        "Name", 
                        "Nickname", 
                        "Zip Code", 
                        "Address 1", 
                        "Address 2", 
                        "Phone 1", 
                        "Phone 2", 
                        "Phone 3", 
                        "E-mail 1", 
                        "E-mail 2", 
                        "Web", 
                        "Item 1", 
                        "Item 2", 
                        "Item 3", 
                        "Other"
                    };

                    // Output csv.
                    csvOut(colsName, colsLabel);

                    break;
        
                case 1:     // Search all text of current row.
                    break;

                case 2:     // Preview the data.
                    break;
            }

            // Show the default cursor.
            Cursor.Current = Cursors.Default; 
        }


        /// <summary>
        /// ToolStrip.DropDownItemClicked event handler.
        /// </summary>
        private void toolStripSplitButtonPreview_DropDownItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
        }


        /// <summary>
        /// Button.Click event handler
        /// </summary>
        private void buttonGetZip_Click(object sender, EventArgs e)
        {
        }


        /// <summary>
        /// Button.Click event handler
        /// </summary>
        private void buttonGetAddress_Click(object sender, EventArgs e)
        {
        }


        /// <summary>
        /// Button.Click event handler
        /// </summary>
        private void buttonMail1_Click(object sender, EventArgs e)
        {
            // Exit if the mail address is empty.
            string adr = textMail1.Text;
            if (adr == "")
            {
                string message;
                message = "Mail address is empty.    ";
                MessageBox.Show(message, "Confirmation",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            // Run the associated application. (Maile on default)
            Process.Start("mailto:" + adr);
        }
 

        /// <summary>
        /// Button.Click event handler
        /// </summary>
        private void buttonMail2_Click(object sender, EventArgs e)
        {
            // Exit if the mail address is empty.
            string adr = textMail2.Text;
            if (adr == "")
            {
                string message;
                message = "Mail address is empty.    ";
                MessageBox.Show(message, "Confirmation",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            // Run the associated application. (Maile on default)
            Process.Start("mailto:" + adr);
        }


        /// <summary>
        /// Button.Click event handler
        /// </summary>
        private void buttonWeb_Click(object sender, EventArgs e)
        {
            // Exit if URL is empty.
            string url = textWeb.Text;
            if (url == "")
            {
                string message;
                message = "URL of the Web site is empty.    ";
                MessageBox.Show(message, "Confirmation",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            // Without a scheme the text would be started as a file or program name, so http is
            // prefixed. The check looks for the scheme anywhere in the text, not only at its
            // start.
            if (url.IndexOf("https://") < 0 && url.IndexOf("http://") < 0)
            {
                url = "http://" + url;
            }

            // Run the associated application. (Browser on default)
            Process.Start(url);
        }


        #endregion
    }
}
