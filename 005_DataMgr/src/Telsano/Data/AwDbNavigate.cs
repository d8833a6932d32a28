/*
 * A WinForms toolbar control that binds to one table loaded through AwDbExData, moves through its
 * rows, and saves, adds, deletes, sorts, filters and reloads them. Toolbar buttons, Ctrl keys on
 * the parent form, the row-number box and the search box each turn into an AwNavigateType and call
 * Navigate. Clicks in an attached ListBox instead call Navigate's two halves directly, one from
 * MouseDown and one from MouseUp. In the first half, navigateSub1 raises NavigateRequested, lets
 * handlers cancel or supply column values, and writes the current row back; in the second,
 * navigateSub2 moves or changes rows and raises NavigateCompleted. State such as the saved current
 * row and the list indices is kept in fields shared between these calls, and BindData must succeed
 * before any data action runs.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.Drawing;
using System.Windows.Forms;

namespace Telsano.Data
{
    /// <summary>
    /// Declares NavigateRequested as the default event, so the designer wires that event when the
    /// control is double-clicked.
    /// </summary>
    [DefaultEvent("NavigateRequested")]
    public class AwDbNavigate : UserControl
    {
        //====< Private Members >=============================================

        private string _srcFileName = "";
        private string _srcTableName = "";
        private string _sql = "";

        /// <summary>
        /// Backing delegate for the NavigateRequested accessors; navigateSub1 invokes it once per
        /// navigation before anything is saved.
        /// </summary>
        private AwNavigateRequestedEventHandler NavigateRequestedStub;
        /// <summary>
        /// Backing delegate for NavigateCompleted, invoked at the end of navigateSub2, or early
        /// from navigateSub1 when saving the current row fails or conflicts.
        /// </summary>
        private AwNavigateCompletedEventHandler NavigateCompletedStub;

        // Data binding
        private AwDbExData _dbExData = null;
        /// <summary>
        /// After BindData this is the same DataView as _dbExData.View, and every _bmb.Position
        /// indexes into it, so sorting or filtering it renumbers positions.
        /// </summary>
        private DataView _dv = null;
        /// <summary>
        /// Currency manager obtained from the parent form's BindingContext for _dv; its Position is
        /// the current row shared with every control bound to the same view.
        /// </summary>
        private BindingManagerBase _bmb = null;
        /// <summary>
        /// Becomes true only after the field list, the fill and the binding have all succeeded;
        /// most members return null or -1, or do nothing, while it is false.
        /// </summary>
        private bool _dataBindingEnabled = false;

        // ListBox for record selection
        private ListBox _navigateListBox = null;

        // Work data
        private int _navigateListBoxRowCount = 0;
        /// <summary>
        /// Snapshots of the ListBox scroll and selection taken before a save, used to put the list
        /// back after a conflict, a reload, a sort or a delete.
        /// </summary>
        private int _navigateListBoxTopIndex = 0;
        private int _navigateListBoxSelectedIndex = 0;
        /// <summary>
        /// The row object that was current before the save; navigateSub2 compares it with
        /// _bmb.Current to decide whether a move is still applied.
        /// </summary>
        private object _bmbCurrent = null;
        /// <summary>
        /// Carries navigateSub1's result from the ListBox MouseDown handler to the MouseUp handler,
        /// which runs the second half only on Completed.
        /// </summary>
        private AwNavigateResult _listBoxNavigateResult = AwNavigateResult.Completed;
        private string _searchColName = "";
        private string _sortText = "";
        /// <summary>
        /// Set after a row is added and cleared by Update; while it is set, a Search first reloads
        /// the table before filtering.
        /// </summary>
        private bool _newRowAdded = false;
        /// <summary>
        /// Set by Ctrl+Enter in the form's KeyDown so that the KeyPress which follows for the same
        /// key is marked handled and then cleared.
        /// </summary>
        private bool _keyCancelRequested = false;

        // Navigate argument
        private string[] _navigateCurrentRowColsName = null;
        /// <summary>
        /// Column names and values from the NavigateRequested handler, paired by index; the
        /// CurrentRow pair is written to the saved row, the NewRow pair to an added row.
        /// </summary>
        private object[] _navigateCurrentRowColsValue = null;
        private string[] _navigateNewRowColsName = null;
        private object[] _navigateNewRowColsValue = null;
        /// <summary>
        /// Reset to true at the start of each navigation; a handler may set it to false to skip the
        /// Yes/No prompt in deleteCurrentRow.
        /// </summary>
        private bool _deleteConfirmation = true;
        /// <summary>
        /// Starts each navigation as Unchanged and becomes Modified after a successful save, add,
        /// delete or reload; it is passed to NavigateCompleted.
        /// </summary>
        private AwDataState _navigateDataState = AwDataState.Unchanged;

        // Design-time properties
        private DockStyle _dock = DockStyle.Top;
        /// <summary>
        /// Together with _dock, keeps the value set through the hiding properties so that
        /// AwDbNavigate_Load can assign it again once the control is loaded.
        /// </summary>
        private bool _tabStop = false;

        // Designer controls
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Panel panelInfo;
        private System.Windows.Forms.Label labelRowCount;
        private System.Windows.Forms.Label labelInfoSeparator;
        /// <summary>
        /// Shows the one-based current row number; Move navigation parses its text, and MaxLength 6
        /// keeps that text within int range.
        /// </summary>
        private System.Windows.Forms.TextBox textRowNumber;
        private System.Windows.Forms.TextBox textSearch;
        /// <summary>
        /// Focus target: moving focus here makes textRowNumber raise Leave, and takes focus off the
        /// ListBox so the next click raises Enter again.
        /// </summary>
        private System.Windows.Forms.TextBox textDummy;
        /// <summary>
        /// Its item order matters, because toolStrip1_ItemClicked maps a clicked item to an action
        /// by its index in Items.
        /// </summary>
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton toolStripButtonFirst;
        private System.Windows.Forms.ToolStripButton toolStripButtonPrevious;
        private System.Windows.Forms.ToolStripButton toolStripButtonNext;
        private System.Windows.Forms.ToolStripButton toolStripButtonLast;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton toolStripButtonAdd;
        private System.Windows.Forms.ToolStripButton toolStripButtonDelete;
        private System.Windows.Forms.ToolStripButton toolStripButtonUpdate;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripButton toolStripButtonSort;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripButton toolStripButtonExecuteSearch;
        private System.Windows.Forms.ToolStripButton toolStripButtonClearSearch;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.Panel panelSearch;

        /// <summary>
        /// Outcome of updateCurrentRow: Failed and Conflicted stop the navigation in navigateSub1,
        /// Succeeded marks the data Modified, and Unchanged and NotFound (no rows) let it continue.
        /// </summary>
        private enum updateRowResult
        {
            Succeeded, Failed, Unchanged, Conflicted, NotFound
        }

        //====< Public Methods >==============================================

        public AwDbNavigate()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Hides Control.Dock so the designer default reads Top; the value is also copied into
        /// _dock.
        /// </summary>
        [DefaultValue(DockStyle.Top)]
        public new DockStyle Dock
        {
            get { return base.Dock; }
            set
            {
                base.Dock = value;
                _dock = value;
            }
        }

        /// <summary>
        /// Hides Control.TabStop with a default of false; the value is also copied into _tabStop.
        /// </summary>
        [DefaultValue(false)]
        public new bool TabStop
        {
            get { return base.TabStop; }
            set
            {
                base.TabStop = value;
                _tabStop = value;
            }
        }

        /// <summary>
        /// Null before BindData and after UnbindData; callers can use it to read or set the shared
        /// position directly.
        /// </summary>
        [Browsable(false)]
        public BindingManagerBase BindingManagerBase
        {
            get { return _bmb; }
        }

        /// <summary>
        /// Returns null until BindData has fully succeeded, even though BindData replaces _dbExData
        /// before it fills it.
        /// </summary>
        [Browsable(false)]
        public AwDbExData DbExData
        {
            get
            {
                if (_dataBindingEnabled)
                {
                    return _dbExData;
                }
                else
                {
                    return null;
                }
            }
        }

        [Browsable(false)]
        public DataView View
        {
            get
            {
                if (_dataBindingEnabled)
                {
                    return _dbExData.View;
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Indexes _dv with the manager's position; returns null when unbound or when the view has
        /// no rows.
        /// </summary>
        [Browsable(false)]
        public DataRowView CurrentRow
        {
            get
            {
                if (_dataBindingEnabled)
                {
                    if (0 < _bmb.Count)
                    {
                        return _dv[_bmb.Position];
                    }
                    else
                    {
                        return null;
                    }
                }
                else
                {
                    return null;
                }
                
            }
        }

        /// <summary>
        /// Zero-based position of the current row, or -1 while unbound.
        /// </summary>
        [Browsable(false)]
        // Current row position (0 to)
        public int CurrentRowPosition
        {
            get
            {
                if (_dataBindingEnabled)
                {
                    return _bmb.Position;
                }
                else
                {
                    return -1;
                }
            }
            // Assigning while unbound is ignored; otherwise the value goes straight to the binding
            // manager and the labels are refreshed, with no events raised and no save of the
            // current row.
            set
            {
                if (_dataBindingEnabled)
                {
                    _bmb.Position = value;
                    UpdateInformation();
                }
            }
        }

        /// <summary>
        /// Column that the Like filter is built on; while it is empty, a Search clears the filter
        /// rather than applying one.
        /// </summary>
        [Browsable(false)]
        public string SearchColName
        {
            get { return _searchColName; }
            set { _searchColName = value; }
        }

        /// <summary>
        /// DataView sort expression; it is applied only when a Sort navigation runs with the Sort
        /// button checked.
        /// </summary>
        [Browsable(false)]
        public string SortText
        {
            get { return _sortText; }
            set { _sortText = value; }
        }

        /// <summary>
        /// The text in the row-number box, one-based; Move navigation parses it and subtracts one.
        /// </summary>
        [Browsable(false)]
        public string RowNumberDisplayText
        {
            get { return this.textRowNumber.Text; }
            set { this.textRowNumber.Text = value; }
        }

        [Browsable(false)]
        public string RowCountDisplayText
        {
            get { return this.labelRowCount.Text; }
            set { this.labelRowCount.Text = value; }
        }

        [Browsable(false)]
        public string SearchDisplayText
        {
            get { return this.textSearch.Text; }
            set { this.textSearch.Text = value; }
        }

        /// <summary>
        /// Setting this changes only the button state; the view is re-sorted only when a later Sort
        /// navigation reads the button.
        /// </summary>
        [Browsable(false)]
        public bool SortEnabled
        {
            get { return this.toolStripButtonSort.Checked; }
            set { this.toolStripButtonSort.Checked = value; }
        }

        /// <summary>
        /// Optional list that mirrors the bound rows and lets a click select a record.
        /// </summary>
        [Browsable(false)]
        // ListBox for record selection
        public ListBox NavigateListBox
        {
            get { return _navigateListBox; }
            set
            {
                // Assigning a list subscribes its Enter, MouseDown, MouseUp and Resize events and
                // removes it from tab order.
                _navigateListBox = value;
                if (_navigateListBox != null)
                {
                    _navigateListBox.TabStop = false;
                    _navigateListBox.Enter += new EventHandler(navigateListBox_Enter);
                    _navigateListBox.MouseDown += new MouseEventHandler(navigateListBox_MouseDown);
                    _navigateListBox.MouseUp += new MouseEventHandler(navigateListBox_MouseUp);
                    _navigateListBox.Resize += new EventHandler(navigateListBox_Resize);
                    // Computes the visible row count at once, rather than waiting for the first
                    // resize.
                    navigateListBox_Resize(null, null);
                }
            }
        }

        /// <summary>
        /// Loads a table and binds to it, returning false if the field list or the fill fails. The
        /// control must already be on a form, because the currency manager comes from
        /// ParentForm.BindingContext.
        /// </summary>
        public bool BindData(string srcFileName, string srcTableName, string sql)
        {
            _dataBindingEnabled = false;
            _srcFileName = srcFileName;
            _srcTableName = srcTableName;
            _sql = sql;
            // A new data object is created on every call, and binding is switched off first, so a
            // failed call leaves the control unbound.
            _dbExData = new AwDbExData(_srcFileName, _srcTableName);

            // Get non-system field names
            try
            {
                AwDao dao = new AwDao();
                // Only fields reported as non-system are marked editable; any exception here
                // counts as failure.
                string[] unSystemFieldName = dao.GetUnSystemFields(
                    _srcFileName, _srcTableName, false);
                _dbExData.EditColsName = unSystemFieldName;
            }
            catch
            {
                return false;
            }

            // Fill
            if (!_dbExData.Fill(sql))
            {
                return false;
            }

            // Databinding
            _dv = _dbExData.View;
            // Controls on the same form that bind to this same view get this same manager, so
            // moving its Position moves all of them together.
            _bmb = this.ParentForm.BindingContext[_dv];
            _dataBindingEnabled = true;
            
            // Update
            UpdateInformation();
            return true;
        }

        /// <summary>
        /// Drops every data reference and turns binding off; the row labels keep whatever they last
        /// showed.
        /// </summary>
        public void UnbindData()
        {
            _srcFileName = "";
            _srcTableName = "";
            _sql = "";
            _dbExData = null;
            _dv = null;
            _bmb = null;
            _dataBindingEnabled = false;
        }

        /// <summary>
        /// Public entry for every action. When the first half is cancelled or fails, nothing moves.
        /// When unbound, only NavigateRequested is raised and the result is Completed. Otherwise
        /// the second half moves or changes rows.
        /// </summary>
        public AwNavigateResult Navigate(AwNavigateType navigateType)
        {
            if (navigateSub1(navigateType) == AwNavigateResult.Uncompleted)
            {
                return AwNavigateResult.Uncompleted;
            }

            if (!_dataBindingEnabled)
            {
                return AwNavigateResult.Completed;
            }

            return navigateSub2(navigateType);
        }

        /// <summary>
        /// Shows Position + 1 over Count, for example position 0 of 5 rows as "1" and "5"; an empty
        /// view has position -1 and shows "0".
        /// </summary>
        public void UpdateInformation()
        {
            if (_bmb != null)
            {
                textRowNumber.Text = Convert.ToString(_bmb.Position + 1);
                labelRowCount.Text = _bmb.Count.ToString();
            }
        }

        [Category("Navigate")]
        public event AwNavigateRequestedEventHandler NavigateRequested
        {
            // Subscriptions to both events are changed under a lock on the control instance.
            add
            {
                lock (this)
                {
                    NavigateRequestedStub += value;
                }
            }

            remove
            {
                lock (this)
                {
                    NavigateRequestedStub -= value;
                }
            }
        }

        [Category("Navigate")]
        public event AwNavigateCompletedEventHandler NavigateCompleted
        {
            add
            {
                lock (this)
                {
                    NavigateCompletedStub += value;
                }
            }

            remove
            {
                lock (this)
                {
                    NavigateCompletedStub -= value;
                }
            }
        }

        //====< Private Methods >=============================================

        // Data refill
        private void refill()
        {
            // Reloads the whole table while keeping the same record current if it still exists,
            // showing the wait cursor until done.
            Cursor myCursor = Cursor.Current;
            Cursor.Current = Cursors.WaitCursor;

            //----< If table is empty >-------------------

            if (_bmb.Count == 0)
            {
                // With no rows there is no position or key to keep, so the data is cleared and
                // reloaded and the method returns at once.
                _dbExData.Clear();
                _dbExData.Refill();
                Cursor.Current = myCursor;
                return;
            }

            //----< If table contains data >--------------

            int position = _bmb.Position;
            // The key is read before EndCurrentEdit and Clear, because after the reload the old
            // position may point to another row.
            object[] keyColsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);

            // Pushes pending edits from bound controls into the row before the data is cleared.
            _bmb.EndCurrentEdit();

            _dbExData.Clear();
            _dbExData.Refill();

            int index = _dbExData.GetRowIndex(keyColsValue);

            // When the record is gone, the old position is kept if still in range, otherwise the
            // last row is used; for example, position 7 with 5 rows left becomes 4.
            if (0 <= index)
            {
                //----< Same row is found >-------------

                _bmb.Position = index;
            }
            else
            {
                //----< Same row is not found >---------

                if (position < _bmb.Count)
                {
                    _bmb.Position = position;
                }
                else
                {
                    _bmb.Position = _bmb.Count - 1;
                }
            }

            // Scrolls the stored list window so the current row is visible: with 10 visible rows,
            // top 0 and position 14, the top becomes 14 - 9 = 5.
            if (_bmb.Position < _navigateListBoxTopIndex)
            {
                _navigateListBoxTopIndex = _bmb.Position;
            }
            else if (_navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1))
            {
                _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1);
            }

            Cursor.Current = myCursor;
        }

        /// <summary>
        /// Saves the current row to the source. A conflict shows a message and reloads or removes
        /// the row locally. On success, the handler-supplied values are applied and saved as well.
        /// Throws when names and values are not paired.
        /// </summary>
        private updateRowResult updateCurrentRow(string[] targetColsName, object[] targetColsValue)
        {
            checkParameterValue(targetColsName, targetColsValue);

            if (_bmb.Count == 0)
                return AwDbNavigate.updateRowResult.NotFound;

            updateRowResult updateRowResult;
            string message;
            // The key is taken before EndCurrentEdit, which may move the manager or change the
            // row's state.
            object[] primaryKeyColsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);

            _bmb.EndCurrentEdit();

            // The returned AwUpdateRowResult is mapped below onto this class's own updateRowResult
            // values.
            AwUpdateRowResult awUpdateRowResult = _dbExData.UpdateRow(primaryKeyColsValue);

            switch (awUpdateRowResult)
            {
                case AwUpdateRowResult.ConflictSrcModified:
                    //----< Target record is updated by an other user >----

                    if (_navigateListBox != null)
                    {
                        // Restores the list to its state before the save, and ends and restarts
                        // the paused drawing so it repaints before the message box; navigateSub1
                        // later ends the restarted pause.
                        _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex;
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex;
                        boundControlsEndUpdate();
                        boundControlsBeginUpdate();
                    }
                    
                    message = "Current record was updated by an other user. " + 
                        "Change is canceled and the latest data is loaded.    ";
                    MessageBox.Show(message, "Confirmation", 
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                    // Loads the other user's version of the row; if that fails, the whole table is
                    // reloaded instead.
                    AwRefreshRowResult awRefreshRowResult =
                        _dbExData.RefreshRow(primaryKeyColsValue);
                    if (awRefreshRowResult == AwRefreshRowResult.Failed)
                    {
                        refill();
                    }
                    updateRowResult = updateRowResult.Conflicted;
                    break;

                case AwUpdateRowResult.ConflictSrcDeleted:
                    //----< Target record is deleted by an other user >----

                    if (_navigateListBox != null)
                    {
                        _navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex;
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex;
                        boundControlsEndUpdate();
                        boundControlsBeginUpdate();
                    }

                    message = "Current record was deleted by an other user. " +
                        "Change is canceled and deleted.    ";
                    MessageBox.Show(message, "Confirmation",
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                    // The row no longer exists at the source, so the local copy is deleted too.
                    _dbExData.DeleteRow(primaryKeyColsValue, true);
                    updateRowResult = updateRowResult.Conflicted;
                    break;

                case AwUpdateRowResult.Succeeded:
                    //----< Reflect value specified by NavigateRequested event >----

                    if (targetColsName != null && targetColsValue != null)
                    {
                        // Handler values are written only after the user's edits have been saved,
                        // then saved again as a second update of the same row.
                        DataRow dr = _dbExData.GetDataRow(primaryKeyColsValue);
                        for (int i = 0; i < targetColsName.Length; i++)
                        {
                            dr[targetColsName[i]] = targetColsValue[i];
                        }
                        dr.EndEdit();
                        _dbExData.UpdateRow(primaryKeyColsValue);
                    }
                    updateRowResult = updateRowResult.Succeeded;
                    break;

                case AwUpdateRowResult.Unchanged:
                    updateRowResult = updateRowResult.Unchanged;
                    break;

                case AwUpdateRowResult.Failed:
                    updateRowResult = updateRowResult.Failed;
                    break;

                default:
                    updateRowResult = updateRowResult.Failed;
                    break;
            }

            return updateRowResult;
        }

        /// <summary>
        /// Deletes the current row after an optional Yes/No prompt. Returns false when there are no
        /// rows, the user answers No, the source row changed, or the delete failed. Any other
        /// AwDeleteRowResult counts as success.
        /// </summary>
        private bool deleteCurrentRow()
        {
            bool result = true;

            if (_bmb.Count == 0)
                return false;

            string message;

            if (_deleteConfirmation)
            {
                message = "Do you permit the deletion of this record?    ";
                DialogResult dr = MessageBox.Show(message, "Confirmation",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information);
                if (dr == DialogResult.No) return false;
            }

            object[] primaryKeyColsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);
            
            // Pushes pending edits from bound controls before deleting, as in updateCurrentRow.
            _bmb.EndCurrentEdit();

            AwDeleteRowResult awDeleteRowResult = _dbExData.DeleteRow(primaryKeyColsValue, true);

            switch (awDeleteRowResult)
            {
                case AwDeleteRowResult.ConflictSrcModified:
                    //----< Target record is updated by an other user >----
                    
                    message = "Current record was updated by an other user. " +
                        "Deletion is canceled and the latest data is loaded.    ";
                    MessageBox.Show(message, "Confirmation",
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                    // The source row changed, so the delete is abandoned and the row is reloaded
                    // locally.
                    _dbExData.RefreshRow(primaryKeyColsValue);
                    result = false;
                    break;

                case AwDeleteRowResult.Failed:
                    // After a failed delete the whole table is reloaded so the view matches the
                    // source.
                    refill();
                    result = false;
                    break;

            }
            return result;
        }

        /// <summary>
        /// Applies or removes the sort and keeps the same record current by its key. With no rows
        /// it does nothing, and the list window is adjusted the same way as in refill.
        /// </summary>
        private void sort(string sortText)
        {
            if (_bmb.Count == 0) return;

            int position = _bmb.Position;
            object[] keyColsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);

            // The button's Checked state has already been toggled by toolStrip1_ItemClicked before
            // this navigation began.
            if (toolStripButtonSort.Checked)
            {
                _dv.Sort = sortText;
            }
            else
            {
                _dv.Sort = "";
            }

            // The key was captured before the sort, because sorting renumbers the view positions.
            int index = _dbExData.GetRowIndex(keyColsValue);

            if (0 <= index)
            {
                //----< Same row is found >-------------

                _bmb.Position = index;
            }
            else
            {
                //----< Same row is not found >---------

                if (position < _bmb.Count)
                {
                    _bmb.Position = position;
                }
                else
                {
                    _bmb.Position = _bmb.Count - 1;
                }
            }

            if (_bmb.Position < _navigateListBoxTopIndex)
            {
                _navigateListBoxTopIndex = _bmb.Position;
            }
            else if (_navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1))
            {
                _navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1);
            }
        }

        /// <summary>
        /// Filters the view on SearchColName containing the text, for example Name Like '*abc*'. An
        /// empty text, or no search column set, removes the filter.
        /// </summary>
        private void search(string searchText)
        {
            string filter;

            if (searchText != "")
            {
                if (_searchColName != "")
                {
                    // The search text is escaped, but the column name is inserted unchanged, so it
                    // must be a valid column expression.
                    filter = _searchColName + " Like " + "'*" + escapeLikeValue(searchText) + "*'";
                }
                else
                {
                    filter = ""; 
                }
            }
            else
            {
                filter = "";
            }

            _dv.RowFilter = filter;
        }

        // Escape a literal value for a RowFilter Like pattern
        private string escapeLikeValue(string value)
        {
            // Makes user text literal inside a RowFilter Like pattern: wildcard and bracket
            // characters are each wrapped in brackets, and quotes are doubled.
            StringBuilder sb = new StringBuilder();

            foreach (char ch in value)
            {
                if (ch == '*' || ch == '%' || ch == '[' || ch == ']')
                {
                    // For example, "50%" becomes "50[%]" and "a*b" becomes "a[*]b".
                    sb.Append('[').Append(ch).Append(']');
                }
                else if (ch == '\'')
                {
                    // A single quote would end the string literal, so "O'Neil" becomes "O''Neil".
                    sb.Append("''");
                }
                else
                {
                    sb.Append(ch);
                }
            }

            return sb.ToString();
        }

        /// <summary>
        /// Pauses drawing of the list and of every ComboBox bound through the manager while rows
        /// change; each call must be matched by boundControlsEndUpdate.
        /// </summary>
        private void boundControlsBeginUpdate()
        {
            if (_navigateListBox != null)
                _navigateListBox.BeginUpdate();

            for (int i = 0; i < _bmb.Bindings.Count; i++)
            {
                // An exact type match, so controls of a class derived from ComboBox are not
                // paused.
                if (_bmb.Bindings[i].Control.GetType() == typeof(System.Windows.Forms.ComboBox))
                {
                    System.Windows.Forms.ComboBox cb = (System.Windows.Forms.ComboBox)
                        _bmb.Bindings[i].Control;
                    cb.BeginUpdate();
                }
            }
        }

        /// <summary>
        /// Resumes drawing and calls Update so the list and combo boxes repaint at once rather than
        /// on a later paint message.
        /// </summary>
        private void boundControlsEndUpdate()
        {
            if (_navigateListBox != null)
            {
                _navigateListBox.EndUpdate();
                _navigateListBox.Update();
            }

            for (int i = 0; i < _bmb.Bindings.Count; i++)
            {
                if (_bmb.Bindings[i].Control.GetType() == typeof(System.Windows.Forms.ComboBox))
                {
                    System.Windows.Forms.ComboBox cb = (System.Windows.Forms.ComboBox)
                        _bmb.Bindings[i].Control;
                    cb.EndUpdate();
                    cb.Update();
                }
            }
        }

        // First half step of main navigate
        private AwNavigateResult navigateSub1(AwNavigateType navigateType)
        {
            //-----< Initialize >-------------------------

            _navigateCurrentRowColsName = null;
            // Along with the line above, this resets the handler arguments so values from an
            // earlier navigation never carry over.
            _navigateCurrentRowColsValue = null;
            _navigateNewRowColsName = null;
            _navigateNewRowColsValue = null;
            _deleteConfirmation = true;
            _navigateDataState = AwDataState.Unchanged;
            
            //-----< NavigateRequested event >------------

            if (NavigateRequestedStub != null)
            {
                // Handlers can cancel the action, supply column values for the current and new
                // rows, and turn off the delete prompt.
                AwNavigateRequestedEventArgs ne = new AwNavigateRequestedEventArgs(
                     navigateType);

                NavigateRequestedStub(this, ne);

                //----< Cancel request >--------------

                if (ne.Cancel)
                {
                    // A cancel stops the navigation before anything is saved, and
                    // NavigateCompleted is not raised.
                    return AwNavigateResult.Uncompleted;
                }

                _navigateCurrentRowColsName = ne.CurrentRowModifyColsName;
                _navigateCurrentRowColsValue = ne.CurrentRowModifyColsValue;
                _navigateNewRowColsName = ne.NewRowModifyColsName;
                _navigateNewRowColsValue = ne.NewRowModifyColsValue;
                _deleteConfirmation = ne.DeleteConfirmation;
            }
            
            if (!_dataBindingEnabled)
            {
                return AwNavigateResult.Completed;
            }

            //-----< Check parameters for navigate >------

            checkParameterValue(_navigateCurrentRowColsName, _navigateCurrentRowColsValue);
            // Throws when a handler supplies names without values, values without names, or arrays
            // of different lengths.
            checkParameterValue(_navigateNewRowColsName, _navigateNewRowColsValue);

            //-----< Save information >-------------------

            if (0 < _bmb.Count)
            {
                // Kept so that navigateSub2 can tell whether the current row object is still the
                // same after the save.
                _bmbCurrent = _bmb.Current;
            }
            else
            {
                _bmbCurrent = null;
            }

            // For list clicks, the snapshot from navigateListBox_Enter is kept, because by
            // MouseDown the click may already have changed the selection. MouseUp then moves focus
            // away, so each click enters the list again and refreshes it.
            if (_navigateListBox != null &&
                navigateType != AwNavigateType.MoveByListBox)
            {
                _navigateListBoxTopIndex = _navigateListBox.TopIndex;
                _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex;
            }

            //-----< Update preparation >-----------------

            boundControlsBeginUpdate();

            //-----< CancelEdit >-------------------------

            if (navigateType == AwNavigateType.CancelEdit && _bmb.Count != 0)
            {
                // Discards pending edits in the row view and reloads that row, so the save below
                // has nothing left to write.
                _dv[_bmb.Position].CancelEdit();
                _dbExData.RefreshRow(_bmb.Position);
            }

            //-----< Update current row >-----------------

            updateRowResult updateCurrentRowResult = updateCurrentRow(
                _navigateCurrentRowColsName,
                _navigateCurrentRowColsValue);

            // The save may have scrolled the list, so its top row is put back.
            if (_navigateListBox != null)
            {
                _navigateListBox.TopIndex = _navigateListBoxTopIndex;
            }

            switch (updateCurrentRowResult)
            {
                // The save failed or conflicted, so drawing and labels are restored, the earlier
                // Sort toggle is undone, NavigateCompleted reports Uncompleted, and the second
                // half never runs.
                case updateRowResult.Failed:
                case updateRowResult.Conflicted:

                    //-----< Return to previous state >-------

                    boundControlsEndUpdate();
                    UpdateInformation();

                    if (navigateType == AwNavigateType.Sort)
                    {
                        toolStripButtonSort.Checked = !toolStripButtonSort.Checked;
                    }

                    //-----< NavigateCompleted event >--------

                    if (NavigateCompletedStub != null)
                    {
                        AwNavigateCompletedEventArgs ne =
                            new AwNavigateCompletedEventArgs(
                            navigateType,
                            AwNavigateResult.Uncompleted,
                            _navigateDataState);

                        NavigateCompletedStub(this, ne);
                    }

                    return AwNavigateResult.Uncompleted;

                // Unchanged and NotFound leave the data state as it is and let the navigation
                // continue.
                case updateRowResult.Succeeded:
                    _navigateDataState = AwDataState.Modified;
                    break;
            }
            
            boundControlsEndUpdate();

            return AwNavigateResult.Completed;
        }

        // Second half step of main navigate
        private AwNavigateResult navigateSub2(AwNavigateType navigateType)
        {
            // Second half: moves the position, or adds, deletes, reloads, sorts or filters rows,
            // then refreshes drawing and labels and raises NavigateCompleted with the result and
            // data state.
            AwNavigateResult result = AwNavigateResult.Completed;
            bool boolResult;
            
            //-----< Restore record position >------------

            if (0 < _bmb.Count && object.Equals(_bmb.Current, _bmbCurrent) == true)
            {
                //-----< Move record position >-----------

                switch (navigateType)
                {
                    case AwNavigateType.Move:
                        // The move runs only if the row current before the save is still current.
                        // The box is one-based, so "3" means position 2; positionMove clamps the
                        // value into range.
                        positionMove(
                            int.Parse(RowNumberDisplayText) - 1);
                        break;
                    case AwNavigateType.MoveFirst:
                        positionMoveFirst();
                        break;
                    case AwNavigateType.MovePrevious:
                        positionMovePrevious();
                        break;
                    case AwNavigateType.MoveNext:
                        positionMoveNext();
                        break;
                    case AwNavigateType.MoveLast:
                        positionMoveLast();
                        break;
                }
            }

            //-----< Update preparation >-----------------

            boundControlsBeginUpdate();

            switch (navigateType)
            {
                case AwNavigateType.Add:
                    //-----< Add new row >-----------------

                    boundControlsEndUpdate();

                    // A successful add lands on the new row with the data state Modified; a failed
                    // add gives Uncompleted.
                    boolResult = _dbExData.AddNewRow(_navigateNewRowColsName,
                        _navigateNewRowColsValue, true);

                    if (boolResult)
                    {
                        positionMoveNew();
                        // Marks the table as holding a locally added row, which a later Search
                        // reloads first.
                        _newRowAdded = true;
                        _navigateDataState = AwDataState.Modified;
                    }
                    else
                    {
                        result = AwNavigateResult.Uncompleted;
                    }
                        
                    break;

                case AwNavigateType.Delete:
                    //-----< Delete current row >-----------------------

                    boolResult = deleteCurrentRow();

                    if (boolResult)
                    {
                        _navigateDataState = AwDataState.Modified;
                    }
                    else
                    {
                        result = AwNavigateResult.Uncompleted;
                    }

                    // Restores the list scroll that was captured before the save.
                    if (_navigateListBox != null)
                    {
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex;
                    }
                    break;

                case AwNavigateType.Update:
                    //-----< Reload data >-----------------------

                    refill();
                    _newRowAdded = false;
                    _navigateDataState = AwDataState.Modified;
                    if (_navigateListBox != null)
                    {
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex;
                    }
                break;

                case AwNavigateType.Sort:
                    //-----< Sort update >---------------

                    sort(_sortText);

                    if (_navigateListBox != null)
                    {
                        _navigateListBox.TopIndex = _navigateListBoxTopIndex;
                    }
                    break;

                case AwNavigateType.Search:
                    //-----< Search update >-------------

                    if (_newRowAdded)
                    {
                        refill();
                        _newRowAdded = false;
                    }

                    search(SearchDisplayText);
                    break;

                case AwNavigateType.ClearSearch:
                    //-----< Clear search update >-------

                    SearchDisplayText = "";
                    search("");
                    break;
            }

            // Runs for every type; for Add, drawing was already resumed above, before the row was
            // added.
            boundControlsEndUpdate();
            UpdateInformation();

            //-----< NavigateCompleted event >------------

            if (NavigateCompletedStub != null)
            {
                AwNavigateCompletedEventArgs ne = new AwNavigateCompletedEventArgs(
                    navigateType, result, _navigateDataState);
                NavigateCompletedStub(this, ne);
            }

            return result;
        }

        // Record position movement
        private void positionMove(int position)
        {
            // Clamps into 0 to Count - 1; for example, with 5 rows, 9 becomes 4 and -2 becomes 0.
            if (position < 0)
            {
                position = 0;
            }
            else if (_bmb.Count - 1 < position)
            {
                position = _bmb.Count - 1;
            }

            _bmb.Position = position;
        }

        private void positionMoveFirst()
        {
            if (0 < _bmb.Count)
                _bmb.Position = 0;
        }

        private void positionMovePrevious()
        {
            if (0 < _bmb.Count && 0 < _bmb.Position)
                _bmb.Position -= 1;
        }

        private void positionMoveNext()
        {
            if (0 < _bmb.Count && _bmb.Position < _bmb.Count - 1)
                _bmb.Position += 1;
        }

        private void positionMoveLast()
        {
            if (0 < _bmb.Count)
                _bmb.Position = _bmb.Count - 1;
        }

        private void positionMoveNew()
        {
            // Clears the filter and the sort so that the appended row is last in the view, then
            // moves to it.
            SearchDisplayText = "";
            search("");

            toolStripButtonSort.Checked = false;
            _dv.Sort = "";

            positionMoveLast();
        }    

        // Parameters check
        private void checkParameterValue(string[] colsName, object[] colsValue)
        {
            // Both arrays null is allowed, and so are two arrays of equal length; anything else
            // throws a plain Exception, which passes out through Navigate.
            string message = "Error : A value is not right.    ";

            if (colsName != null && colsValue != null)
            {
                if (colsName.Length != colsValue.Length)
                {
                    throw new Exception(message);
                }
            }
            else
            {
                if (colsName == null && colsValue != null)
                {
                    throw new Exception(message);
                }
                else if (colsName != null && colsValue == null)
                {
                    throw new Exception(message);
                }
            }
        }

        // Common control event method
        private void AwDbNavigate_Load(object sender, EventArgs e)
        {
            // Applies the stored Dock and TabStop again, and listens for keys on the parent form.
            // The form raises these events for keys typed in its child controls only when its
            // KeyPreview is true.
            this.Dock = _dock;
            this.TabStop = _tabStop;

            this.ParentForm.KeyDown += new KeyEventHandler(parentForm_KeyDown);
            this.ParentForm.KeyPress += new KeyPressEventHandler(parentForm_KeyPress);
        }

        private void AwDbNavigate_Resize(object sender, EventArgs e)
        {
            // Keeps the control exactly as tall as its toolbar.
            this.Height = this.toolStrip1.Height;
        }

        private void AwDbNavigate_EnabledChanged(object sender, EventArgs e)
        {
            // Copies each panel's background onto the borderless text box inside it whenever
            // Enabled changes.
            this.textRowNumber.BackColor = this.panelInfo.BackColor;
            this.textSearch.BackColor = this.panelSearch.BackColor;
        }

        private void parentForm_KeyDown(object sender, KeyEventArgs e)
        {
            // Maps Ctrl+Home, Ctrl+Left/Up, Ctrl+Right/Down, Ctrl+End, Ctrl+Insert, Ctrl+Delete
            // and Ctrl+Enter to toolbar buttons, then runs the matching click handler directly.
            if (e.Control)
            {
                ToolStripButton tsb = null;

                switch (e.KeyCode)
                {
                    case Keys.Home:
                        e.Handled = true;
                        tsb = this.toolStripButtonFirst;
                        break;
                    case Keys.Left:
                    case Keys.Up:
                        e.Handled = true;
                        tsb = this.toolStripButtonPrevious;
                        break;
                    case Keys.Right:
                    case Keys.Down:
                        e.Handled = true;
                        tsb = this.toolStripButtonNext;
                        break;
                    case Keys.End:
                        e.Handled = true;
                        tsb = this.toolStripButtonLast;
                        break;
                    case Keys.Insert:
                        e.Handled = true;
                        tsb = this.toolStripButtonAdd;
                        break;
                    case Keys.Delete:
                        e.Handled = true;
                        tsb = this.toolStripButtonDelete;
                        break;
                    case Keys.Enter:
                        e.Handled = true;
                        tsb = this.toolStripButtonUpdate;
                        // Ctrl+Enter also flags that the KeyPress which follows for Enter should
                        // be swallowed.
                        _keyCancelRequested = true;
                        break;
                    // These keys, and any others not listed, leave the event unhandled.
                    case Keys.Select:
                        break;
                    case Keys.Print:
                        break;
                    case Keys.Execute:
                        break;
                    case Keys.Snapshot:
                        break;
                    default:
                        break;
               }

                if (tsb != null)
                {
                    toolStrip1_ItemClicked(null,
                        new ToolStripItemClickedEventArgs(tsb));
                }
            }
        }

        private void parentForm_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Marks only the one KeyPress after Ctrl+Enter as handled, then clears the flag.
            if (_keyCancelRequested)
            {
                e.Handled = true;
                _keyCancelRequested = false;
            }
        }

        // toolStrip1 control event method
        private void toolStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            AwNavigateType navigateType;

            // Indices 4, 8 and 10 are separators; any index not listed, including those, falls to
            // UpdateCurrentRow. Reordering the toolbar items changes this mapping.
            switch (toolStrip1.Items.IndexOf(e.ClickedItem))
            {
                case 0:
                    navigateType = AwNavigateType.MoveFirst;
                    break;
                case 1:
                    navigateType = AwNavigateType.MovePrevious;
                    break;
                case 2:
                    navigateType = AwNavigateType.MoveNext;
                    break;
                case 3:
                    navigateType = AwNavigateType.MoveLast;
                    break;
                case 5:
                    navigateType = AwNavigateType.Add;
                    break;
                case 6:
                    navigateType = AwNavigateType.Delete;
                    break;
                case 7:
                    navigateType = AwNavigateType.Update;
                    break;
                case 9:
                    navigateType = AwNavigateType.Sort;
                    // The Sort button is toggled before navigating, and navigateSub1 toggles it
                    // back if the save fails.
                    toolStripButtonSort.Checked = !toolStripButtonSort.Checked;
                    break;
                case 11:
                    navigateType = AwNavigateType.Search;
                    break;
                case 12:
                    navigateType = AwNavigateType.ClearSearch;
                    break;
                default:
                    navigateType = AwNavigateType.UpdateCurrentRow;
                    break;
            }

            this.Navigate(navigateType);
        }

        // navigateListBox control event method
        private void navigateListBox_Enter(object sender, EventArgs e)
        {
            // Takes the snapshot that navigateSub1 keeps for list clicks, before the click changes
            // the selection.
            if (_bmb != null && 0 < _bmb.Count)
            {
                _bmbCurrent = _bmb.Current;
            }
            else
            {
                _bmbCurrent = null;
            }

            if (_navigateListBox != null)
            {
                _navigateListBoxTopIndex = _navigateListBox.TopIndex;
                _navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex;
            }
        }

        private void navigateListBox_MouseDown(object sender, MouseEventArgs e)
        {
            // Runs the first half (event and save) on MouseDown; the result decides what MouseUp
            // does.
            _listBoxNavigateResult = navigateSub1(AwNavigateType.MoveByListBox);
        }

        private void navigateListBox_MouseUp(object sender, MouseEventArgs e)
        {
            // A move cancelled at MouseDown, or whose save failed there, ends there as Uncompleted.
            if (_dataBindingEnabled && _listBoxNavigateResult == AwNavigateResult.Completed)
            {
                navigateSub2(AwNavigateType.MoveByListBox);
            }

            UpdateInformation();

            // Moves focus off the list so the next click raises Enter and takes a new snapshot.
            textDummy.Focus();
        }

        private void navigateListBox_Resize(object sender, EventArgs e)
        {
            if (_navigateListBox != null)
            {
                // Counts partly visible rows too; for example, a height of 100 with 13-pixel items
                // gives ceil(7.69) = 8.
                _navigateListBoxRowCount =
                    (int)System.Math.Ceiling((float)_navigateListBox.DisplayRectangle.Height /
                    (float)_navigateListBox.ItemHeight);
            }
        }

        // textRowNumber control event method
        private void textRowNumber_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter moves focus away, which raises Leave and so runs the Move navigation.
            if (e.KeyCode == Keys.Enter)
            {
                textDummy.Focus();
            }
        }

        private void textRowNumber_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Marks the Enter character as handled so the text box does not process it.
            if (e.KeyChar == (char)Keys.Enter)
            {
                e.Handled = true;
            }
        }

        private void textRowNumber_Leave(object sender, EventArgs e)
        {
            // isNumber is set when any character is not a digit; in that case, or when the box is
            // empty, "1" is used, so "12a" becomes "1". Leaving the box always navigates.
            bool isNumber = false;

            for (int i = 0; i < textRowNumber.Text.Length; i++)
            {
                if (!Char.IsDigit(textRowNumber.Text, i))
                {
                    isNumber = true;
                }
            }

            if (isNumber == true || textRowNumber.Text.Length == 0)
            {
                textRowNumber.Text = "1";
            }

            Navigate(AwNavigateType.Move);
        }

        // textSearch control event method
        private void textSearch_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter moves focus off the box, then searches through the same path as the Execute
            // Search button.
            if (e.KeyCode == Keys.Enter)
            {
                textDummy.Focus();
                toolStrip1_ItemClicked(null, new ToolStripItemClickedEventArgs(
                    toolStripButtonExecuteSearch));
            }
        }

        private void textSearch_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Enter)
            {
                e.Handled = true;
            }
        }

        // navigateListBox wheel event method
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            // Scrolls only the attached list, not the current row. Each standard 120-unit wheel
            // notch moves three rows, so one notch down (Delta -120) raises TopIndex by 3, clamped
            // to 0 to Count - 1.
            if (_navigateListBox != null)
            {
                int i = _navigateListBox.TopIndex;

                i = i - ((e.Delta / 120) * 3);

                if (i < 0)
                {
                    i = 0;
                }
                else if (_bmb != null && _bmb.Count - 1 < i)
                {
                    i = _bmb.Count - 1;
                }
                _navigateListBox.TopIndex = i;
            }
        }

        //====< Designer >====================================================

        protected override void Dispose(bool disposing)
        {
            // Disposes the designer's component container, which owns the tooltip.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-generated layout. The order passed to toolStrip1.Items.AddRange sets the
        /// indices that toolStrip1_ItemClicked relies on.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AwDbNavigate));
            this.panelInfo = new System.Windows.Forms.Panel();
            this.labelRowCount = new System.Windows.Forms.Label();
            this.labelInfoSeparator = new System.Windows.Forms.Label();
            this.textRowNumber = new System.Windows.Forms.TextBox();
            this.textSearch = new System.Windows.Forms.TextBox();
            this.textDummy = new System.Windows.Forms.TextBox();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripButtonFirst = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonPrevious = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonNext = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonLast = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButtonAdd = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonDelete = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonUpdate = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButtonSort = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButtonExecuteSearch = new System.Windows.Forms.ToolStripButton();
            this.toolStripButtonClearSearch = new System.Windows.Forms.ToolStripButton();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.panelSearch = new System.Windows.Forms.Panel();
            this.panelInfo.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.panelSearch.SuspendLayout();
            this.SuspendLayout();
            // 
            // panelInfo
            // 
            this.panelInfo.BackColor = System.Drawing.SystemColors.Window;
            this.panelInfo.Controls.Add(this.labelRowCount);
            this.panelInfo.Controls.Add(this.labelInfoSeparator);
            this.panelInfo.Controls.Add(this.textRowNumber);
            this.panelInfo.Location = new System.Drawing.Point(52, 4);
            this.panelInfo.Name = "panelInfo";
            this.panelInfo.Size = new System.Drawing.Size(100, 16);
            this.panelInfo.TabIndex = 2;
            // 
            // labelRowCount
            // 
            this.labelRowCount.Location = new System.Drawing.Point(60, 2);
            this.labelRowCount.Name = "labelRowCount";
            this.labelRowCount.Size = new System.Drawing.Size(40, 12);
            this.labelRowCount.TabIndex = 2;
            this.labelRowCount.Text = "0";
            this.labelRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelInfoSeparator
            // 
            this.labelInfoSeparator.BackColor = System.Drawing.SystemColors.Window;
            this.labelInfoSeparator.Location = new System.Drawing.Point(46, 2);
            this.labelInfoSeparator.Name = "labelInfoSeparator";
            this.labelInfoSeparator.Size = new System.Drawing.Size(10, 12);
            this.labelInfoSeparator.TabIndex = 1;
            this.labelInfoSeparator.Text = "/";
            this.labelInfoSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // textRowNumber
            // 
            this.textRowNumber.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textRowNumber.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.textRowNumber.Location = new System.Drawing.Point(0, 2);
            this.textRowNumber.MaxLength = 6;
            this.textRowNumber.Name = "textRowNumber";
            this.textRowNumber.Size = new System.Drawing.Size(40, 12);
            this.textRowNumber.TabIndex = 0;
            this.textRowNumber.TabStop = false;
            this.textRowNumber.Tag = "1";
            this.textRowNumber.Text = "0";
            this.textRowNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.toolTip1.SetToolTip(this.textRowNumber, "Move to Record of Specified Position");
            this.textRowNumber.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textRowNumber_KeyDown);
            this.textRowNumber.Leave += new System.EventHandler(this.textRowNumber_Leave);
            this.textRowNumber.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textRowNumber_KeyPress);
            // 
            // textSearch
            // 
            this.textSearch.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textSearch.Location = new System.Drawing.Point(3, 2);
            this.textSearch.Name = "textSearch";
            this.textSearch.Size = new System.Drawing.Size(114, 12);
            this.textSearch.TabIndex = 0;
            this.textSearch.TabStop = false;
            this.textSearch.Tag = "1";
            this.toolTip1.SetToolTip(this.textSearch, "Search Text");
            this.textSearch.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textSearch_KeyDown);
            this.textSearch.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textSearch_KeyPress);
            // 
            // textDummy
            // 
            this.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textDummy.Location = new System.Drawing.Point(5, 5);
            this.textDummy.Name = "textDummy";
            this.textDummy.Size = new System.Drawing.Size(10, 12);
            this.textDummy.TabIndex = 0;
            // 
            // toolStrip1
            // 
            this.toolStrip1.CanOverflow = false;
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripButtonFirst,
            this.toolStripButtonPrevious,
            this.toolStripButtonNext,
            this.toolStripButtonLast,
            this.toolStripSeparator1,
            this.toolStripButtonAdd,
            this.toolStripButtonDelete,
            this.toolStripButtonUpdate,
            this.toolStripSeparator2,
            this.toolStripButtonSort,
            this.toolStripSeparator3,
            this.toolStripButtonExecuteSearch,
            this.toolStripButtonClearSearch});
            this.toolStrip1.Location = new System.Drawing.Point(0, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.toolStrip1.Size = new System.Drawing.Size(600, 25);
            this.toolStrip1.TabIndex = 1;
            this.toolStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolStrip1_ItemClicked);
            // 
            // toolStripButtonFirst
            // 
            this.toolStripButtonFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonFirst.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonFirst.Image")));
            this.toolStripButtonFirst.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonFirst.Margin = new System.Windows.Forms.Padding(2, 1, 0, 2);
            this.toolStripButtonFirst.Name = "toolStripButtonFirst";
            this.toolStripButtonFirst.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonFirst.ToolTipText = "Move to First Record (Ctrl+Home)";
            // 
            // toolStripButtonPrevious
            // 
            this.toolStripButtonPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonPrevious.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonPrevious.Image")));
            this.toolStripButtonPrevious.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonPrevious.Name = "toolStripButtonPrevious";
            this.toolStripButtonPrevious.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonPrevious.ToolTipText = "Move to Previous Record (Ctrl+Left)";
            // 
            // toolStripButtonNext
            // 
            this.toolStripButtonNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonNext.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonNext.Image")));
            this.toolStripButtonNext.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonNext.Margin = new System.Windows.Forms.Padding(108, 1, 0, 2);
            this.toolStripButtonNext.Name = "toolStripButtonNext";
            this.toolStripButtonNext.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonNext.ToolTipText = "Move to Next Record (Ctrl+Right)";
            // 
            // toolStripButtonLast
            // 
            this.toolStripButtonLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonLast.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonLast.Image")));
            this.toolStripButtonLast.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonLast.Name = "toolStripButtonLast";
            this.toolStripButtonLast.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonLast.ToolTipText = "Move to Last Record (Ctrl+End)";
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripButtonAdd
            // 
            this.toolStripButtonAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonAdd.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonAdd.Image")));
            this.toolStripButtonAdd.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonAdd.Name = "toolStripButtonAdd";
            this.toolStripButtonAdd.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonAdd.ToolTipText = "Add New Record (Ctrl+Insert)";
            // 
            // toolStripButtonDelete
            // 
            this.toolStripButtonDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonDelete.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonDelete.Image")));
            this.toolStripButtonDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonDelete.Name = "toolStripButtonDelete";
            this.toolStripButtonDelete.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonDelete.ToolTipText = "Delete Current Record (Ctrl+Delete)";
            // 
            // toolStripButtonUpdate
            // 
            this.toolStripButtonUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonUpdate.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonUpdate.Image")));
            this.toolStripButtonUpdate.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonUpdate.Name = "toolStripButtonUpdate";
            this.toolStripButtonUpdate.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonUpdate.ToolTipText = "Update (Ctrl+Enter)";
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripButtonSort
            // 
            this.toolStripButtonSort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonSort.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonSort.Image")));
            this.toolStripButtonSort.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonSort.Name = "toolStripButtonSort";
            this.toolStripButtonSort.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonSort.ToolTipText = "Sort";
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // toolStripButtonExecuteSearch
            // 
            this.toolStripButtonExecuteSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonExecuteSearch.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonExecuteSearch.Image")));
            this.toolStripButtonExecuteSearch.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonExecuteSearch.Margin = new System.Windows.Forms.Padding(128, 1, 0, 2);
            this.toolStripButtonExecuteSearch.Name = "toolStripButtonExecuteSearch";
            this.toolStripButtonExecuteSearch.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonExecuteSearch.ToolTipText = "Execute Search";
            // 
            // toolStripButtonClearSearch
            // 
            this.toolStripButtonClearSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.toolStripButtonClearSearch.Image = ((System.Drawing.Image)(resources.GetObject("toolStripButtonClearSearch.Image")));
            this.toolStripButtonClearSearch.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.toolStripButtonClearSearch.Name = "toolStripButtonClearSearch";
            this.toolStripButtonClearSearch.Size = new System.Drawing.Size(23, 22);
            this.toolStripButtonClearSearch.ToolTipText = "Clear Search Condition";
            // 
            // panelSearch
            // 
            this.panelSearch.BackColor = System.Drawing.SystemColors.Window;
            this.panelSearch.Controls.Add(this.textSearch);
            this.panelSearch.Location = new System.Drawing.Point(315, 4);
            this.panelSearch.Name = "panelSearch";
            this.panelSearch.Size = new System.Drawing.Size(120, 16);
            this.panelSearch.TabIndex = 3;
            // 
            // AwDbNavigate
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.panelSearch);
            this.Controls.Add(this.panelInfo);
            this.Controls.Add(this.toolStrip1);
            this.Controls.Add(this.textDummy);
            this.Name = "AwDbNavigate";
            this.Size = new System.Drawing.Size(600, 25);
            this.Load += new System.EventHandler(this.AwDbNavigate_Load);
            this.Resize += new System.EventHandler(this.AwDbNavigate_Resize);
            this.EnabledChanged += new System.EventHandler(this.AwDbNavigate_EnabledChanged);
            this.panelInfo.ResumeLayout(false);
            this.panelInfo.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.panelSearch.ResumeLayout(false);
            this.panelSearch.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
