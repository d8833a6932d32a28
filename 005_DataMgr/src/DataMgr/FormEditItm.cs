/*
 * Edits the rows of itmtbl whose itm_id1 equals the group ID given to the constructor, binding
 * them through an AwDbNavigate toolbar to a list box and to text and combo controls. On load the
 * form sets its title, runs setupData to query and bind, restores its saved layout, then calls
 * setupControlsState to enable or grey out the editors. Before each action the navigator raises
 * NavigateRequested, where the form stamps the editor and time, supplies IDs for new rows, blocks
 * deletes of items still in use and flushes a pending combo edit before a search. The
 * _comboValueChanged flag is set by the combo's Leave handler and cleared in the Search case.
 */
using System;
using System.Data;
using System.Windows.Forms;

using Telsano.Data;
using Telsano.Setting;
using Telsano.Utility;

namespace DataMgr
{
    /// <summary>
    /// Form to edit item data
    /// </summary>
    public partial class FormEditItm : Form
    {
        //-----------------------------------------------------------
        // Constructor/Destructor
        //-----------------------------------------------------------
        #region Constructor/Destructor

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="itemGroupId">Item group ID to edit</param>
        public FormEditItm(string itemGroupId)
        {
            InitializeComponent();
            // Stored before Load runs; the title switch, setupData, getNewId and
            // checkDataForDelete all read it.
            _itemGroupId = itemGroupId;
        }

        #endregion


        //-----------------------------------------------------------
        // Methods
        //-----------------------------------------------------------
        #region Methods

        // Instance methods
        //-----------------
        // Data and Controls
        // ------------------
        private void setupData()
        {
            // Runs before the query because the editor combo below binds to the dtEditor table of
            // AppCommon.CommonDs.
            AppCommon.LoadCommonData();

            string query = "SELECT *, ";
            // The correlated subquery takes the editor's name from rows of group '101' in the same
            // table, giving the x_itm_editor column that the filter expression uses.
            query += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = tblX.itm_editor_id) AS x_itm_editor ";
            query += "FROM itmtbl AS tblX ";
            query += "WHERE itm_id1 = '" + escapeSql(_itemGroupId) + "' AND itm_id2 > '0'";

            awDbNavigate1.BindData(AppCommon.SrcFileName, "itmtbl", query);
            // Every binding below uses this one view, so the list box, text boxes and combo all
            // follow the navigator's current row.
            _dv = awDbNavigate1.View;

            // Add a work column for search
            DataColumn dc = new DataColumn();
            dc.ColumnName = "x_itm_filter";
            dc.DataType = System.Type.GetType("System.String");
            string exp = "itm_id2";    
            exp += " + ' ' + ISNULL(itm_name1, '')";
            exp += " + ' ' + ISNULL(itm_sort, '')";
            // In a DataColumn expression, a null operand makes the whole concatenation null, so
            // nullable operands are replaced with empty strings.
            exp += " + ' ' + ISNULL(x_itm_editor, '')";                
            dc.Expression = exp;
            // Example: itm_id2 "00003", itm_name1 "Pen", itm_sort null and x_itm_editor "Staff"
            // give "00003 Pen  Staff", with two spaces where the empty sort text sits.
            _dv.Table.Columns.Add(dc);

            // set default values
            _dv.Table.Columns["itm_name1"].DefaultValue = "";
            // Empty-string defaults keep new rows from holding nulls.
            _dv.Table.Columns["itm_name2"].DefaultValue = "";
            _dv.Table.Columns["itm_sort"].DefaultValue = "";
            _dv.Table.Columns["itm_editor_id"].DefaultValue = "";


            // Search runs against the computed column, and rows are ordered by sort text, then by
            // name.
            awDbNavigate1.SearchColName = "x_itm_filter";
            awDbNavigate1.SortText = "itm_sort, itm_name1";
            awDbNavigate1.NavigateListBox = listNavigate;

            // The list box shares _dv with the navigator, so picking an item moves the current
            // row.
            listNavigate.DataSource = _dv;
            listNavigate.DisplayMember = "itm_name1";

            textId.DataBindings.Add("Text", _dv, "itm_id2");
            textName.DataBindings.Add("Text", _dv, "itm_name1");
            textSort.DataBindings.Add("Text", _dv, "itm_sort");
            textTimestamp.DataBindings.Add("Text", _dv, "itm_timestamp");

            comboEditor.DataBindings.Add("SelectedValue", _dv, "itm_editor_id");

            DataViewManager dvm = new DataViewManager(AppCommon.CommonDs);
            // The combo lists the dtEditor rows; ValueMember itm_id2 is matched against the stored
            // itm_editor_id, while the name is what is shown.
            comboEditor.DataSource = dvm.CreateDataView(AppCommon.CommonDs.Tables["dtEditor"]);
            comboEditor.ValueMember = "itm_id2";
            comboEditor.DisplayMember = "itm_name1";

        }


        /// <summary>
        /// Returns the group's highest itm_id2 plus one as five digits, with 1 as the floor: a MAX
        /// of 41 gives "00042", no rows (DBNull) or a MAX of 0 gives "00001", and a MAX above 99998
        /// yields six digits.
        /// </summary>
        private string getNewId()
        {
            int intMin = 1;     
            string sql;

            AwDbData db = new AwDbData(AppCommon.SrcFileName);

            sql = "SELECT MAX(itm_id2) ";
            sql += "FROM itmtbl ";
            sql += "WHERE itm_id1 = '" + escapeSql(_itemGroupId) + "'";
            object obj = db.ExecuteScalar(sql, true);
            int max;
            int id;
            if (obj == System.DBNull.Value)
                id = intMin;
            else
            {
                max = Convert.ToInt32(obj);
                if (max < intMin)
                    id = intMin;
                else
                    id = max + 1;
            }
            return id.ToString("00000");

        }


        /// <summary>
        /// Returns true only when no psntbl row refers to the current item; the group ID decides
        /// which psntbl column is counted, and a user with a used item is told why.
        /// </summary>
        private bool checkDataForDelete()
        {
            AwDbData db = new AwDbData(AppCommon.SrcFileName);

            DataRowView rv = awDbNavigate1.CurrentRow;
            if (rv == null)
                return false;

            string colName = "";
            switch (_itemGroupId)
            {
                case "201":
                    colName = "psn_itm1_id";
                    break;
                case "202":
                    colName = "psn_itm2_id";
                    break;
                case "203":
                    colName = "psn_itm3_id";
                    break;
            }

            string id = rv["itm_id2"].ToString();
            string sql = "SELECT COUNT(*) FROM psntbl WHERE " + colName + " = '" + escapeSql(id) + "'";

            // excute
            object obj = db.ExecuteScalar(sql, true);
            // A null scalar is treated as not deletable.
            if (obj == null) return false;
            if (int.Parse(obj.ToString()) == 0)
                return true;

            string msg = "Cannot delete this data because it is used.    ";
            MessageBox.Show(msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);

            return false;
        }


        // Escapes a value for use inside a quoted SQL literal
        private static string escapeSql(string value)
        {
            // Null becomes an empty literal; doubling quotes keeps the value inside the literal,
            // so it's becomes it''s.
            if (value == null)
                return "";
            return value.Replace("'", "''");
        }


        /// <summary>
        /// An empty view disables the split container and gives the edit controls the Control
        /// colour, with focus moved to the navigator so a row can still be added.
        /// </summary>
        private void setupControlsState()
        {
            bool isDataExist = true;
            if (_dv.Count == 0)
            {
                isDataExist = false;
                awDbNavigate1.Focus();
            }

            // splitContainer1
            splitContainer1.Enabled = isDataExist;

            // data controls
            foreach (Control ctr in splitContainer1.Panel2.Controls)
            {
                // The type check is exact, so labels are skipped and a subclass of TextBox or
                // ComboBox would be too; the read-only ID and timestamp boxes are still switched.
                Type type = ctr.GetType();
                if (type == typeof(TextBox) || type == typeof(ComboBox))
                {
                    ctr.Enabled = isDataExist;
                    if (isDataExist)
                    {
                        ctr.BackColor = System.Drawing.SystemColors.Window;
                    }
                    else
                    {
                        ctr.BackColor = System.Drawing.SystemColors.Control;
                    }
                }
            }
        }

        #endregion


        //-----------------------------------------------------------
        // Event handlers
        //-------------------------------------
        // Form load
        //-------------------------------------
        private void FormEditItm_Load(object sender, System.EventArgs e)
        {
            // Any other group keeps the designer title "Item Data".
            switch (_itemGroupId)
            {
                case "201":
                    this.Text = "Item 1";
                    break;
                case "202":
                    this.Text = "Item 2";
                    break;
                case "203":
                    this.Text = "Item 3";
                    break;
            }

            // Must precede setupControlsState, which reads _dv.Count.
            setupData();

            // Form setting
            AwFormSetting fs = new AwFormSetting();
            fs.RestoreLocation(this);
            fs.RestoreSize(this);

            // Other setting
            AwIni aini = new AwIni();
            try
            {
                // A missing, unparsable or out-of-range saved value throws and is ignored, leaving
                // the designer distance of 203.
                splitContainer1.SplitterDistance = int.Parse(aini.GetValue(this.Name, "SplitterDistance", splitContainer1.SplitterDistance.ToString()));
            }
            catch
            {
            }
            splitContainer1.Panel2MinSize = 273;

            setupControlsState();

        }

        //-------------------------------------
        // Form closing
        //-------------------------------------
        private void FormEditItm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // update last row data
            AwNavigateResult result = awDbNavigate1.Navigate(AwNavigateType.UpdateCurrentRow);
            // When the pending row cannot be saved, closing is cancelled, but the settings below
            // are still written.
            if (result == AwNavigateResult.Uncompleted)
                e.Cancel = true;

            // Form setting
            AwFormSetting fs = new AwFormSetting();
            fs.SaveLocation(this);
            fs.SaveSize(this);

            // Other setting
            AwIni aini = new AwIni();
            // The splitter is stored only in the Normal state, so a maximized or minimized layout
            // is not saved.
            if (this.WindowState == System.Windows.Forms.FormWindowState.Normal)
            {
                aini.WriteValue(this.Name, "SplitterDistance", splitContainer1.SplitterDistance.ToString());
            }

        }

        //----------------------------------
        // Resize
        //----------------------------------
        private void FormEditItm_Resize(object sender, System.EventArgs e)
        {
            // Keeps the list pane at least Panel1MinSize (150) wide after a resize, except while
            // minimized.
            if (this.WindowState != FormWindowState.Minimized && splitContainer1.SplitterDistance <= splitContainer1.Panel1MinSize)
            {
                splitContainer1.SplitterDistance = splitContainer1.Panel1MinSize;
            }
        }


        //-----------------------------------
        // AwDbNavigate
        //-----------------------------------
        // NavigateRequested
        private void awDbNavigate1_NavigateRequested(object sender, AwNavigateRequestedEventArgs e)
        {
            // These editor and time values are supplied to the navigator for the current row on
            // every request, whatever its type.
            e.CurrentRowModifyColsName = new string[] { "itm_editor_id", "itm_timestamp" };
            e.CurrentRowModifyColsValue = new Object[] { AppCommon.EditorId, System.Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now))};

            switch (e.NavigateType)
            {
                case AwNavigateType.Add:
                    e.NewRowModifyColsName = new string[] { "itm_id1", "itm_id2", "itm_editor_id", "itm_timestamp" };
                    // A new row gets the group ID, the next ID from getNewId, the editor and the
                    // current time.
                    e.NewRowModifyColsValue = new Object[] { _itemGroupId, getNewId(), AppCommon.EditorId, System.Convert.ToDateTime(AppCommon.GetDateTimeForDB(DateTime.Now)) };

                    break;
                case AwNavigateType.Delete:
                    if (checkDataForDelete() == false)
                        e.Cancel = true;
                    break;
                case AwNavigateType.Search:
                    // comboData_Leave sets the flag; an Update is run first so the combo's value
                    // is committed before the search, then the flag is cleared.
                    if (_comboValueChanged)
                    {
                        awDbNavigate1.Navigate(AwNavigateType.Update);
                        _comboValueChanged = false;
                    }
                    break;
            }
        }

        // NavigateCompleted
        private void awDbNavigate1_NavigateCompleted(object sender, AwNavigateCompletedEventArgs e)
        {
            // Adds and deletes can make the view empty or non-empty, so the control state is
            // refreshed after every navigation.
            setupControlsState();

            // set after modified state
            switch (e.NavigateType)
            {
                case AwNavigateType.Add:
                    textName.Focus();
                    break;
            }

            // update the common timestamp
            if (e.DataState == AwDataState.Modified)
                AppCommon.UpdateCommonDataTimestamp();

        }


        // --------------------------------------
        // Controls
        // --------------------------------------
        private void comboData_Leave(object sender, System.EventArgs e)
        {
            // Matches the typed text to a list item, then marks the value for the update done
            // before the next search.
            AwControlUtility.SetComboBoxMatchingItem((ComboBox)sender);
            _comboValueChanged = true;
        }

    }
}
