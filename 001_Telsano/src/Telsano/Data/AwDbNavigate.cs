/*
 * A toolbar user control that moves through, edits, adds, deletes, reloads, sorts and filters the
 * rows of a DataView filled by AwDbExData, with the row position held by the parent form's
 * BindingManagerBase for that view. BindData must run first, once the control sits on a form;
 * until then Navigate only raises NavigateRequested and returns. Each toolbar button, Ctrl
 * shortcut, row-number entry and search entry becomes an AwNavigateType passed to Navigate.
 * Navigate runs navigateSub1, which raises the request event and writes the pending edit of the
 * current row back to the source with conflict handling, and then navigateSub2, which performs the
 * move or action, refreshes the row count display and raises NavigateCompleted. An optional
 * ListBox splits that pair across its MouseDown and MouseUp, sharing _bmbCurrent and the saved
 * list box indexes between the two halves.
 */
namespace Telsano.Data
{
	// System.
	using System;
	using System.ComponentModel;
	using System.Data;
	using System.Drawing;
	using System.Resources;
	using System.Text.RegularExpressions;
	using System.Windows.Forms;


	[DefaultEvent("NavigateRequested")]
	public class AwDbNavigate : System.Windows.Forms.UserControl
	{
		#region Controls

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.ToolTip toolTip1;
		private System.Windows.Forms.Label labelNaviSeparator;
		private System.Windows.Forms.TextBox textSearch;
		/// <summary>
		/// Small borderless box that takes the focus after Enter in the row number or search box
		/// and after a list box click; for textRowNumber, losing the focus raises its Leave
		/// handler, which runs the Move.
		/// </summary>
		private System.Windows.Forms.TextBox textDummy;
		private System.Windows.Forms.TextBox textRowNumber;
		private System.Windows.Forms.Label labelRowCount;
		private System.Windows.Forms.ToolBar toolBar1;
		private System.Windows.Forms.ToolBar toolBar2;
		private System.Windows.Forms.ToolBar toolBar3;
		private System.Windows.Forms.Panel panelToolbar;
		private System.Windows.Forms.Panel panelToolbar1;
		private System.Windows.Forms.Panel panelToolbar2;
		private System.Windows.Forms.Panel panelToolbar3;
		private System.Windows.Forms.ToolBarButton toolBarButton101;
		private System.Windows.Forms.ToolBarButton toolBarButton102;
		private System.Windows.Forms.ToolBarButton toolBarButton201;
		private System.Windows.Forms.ToolBarButton toolBarButton202;
		private System.Windows.Forms.ToolBarButton toolBarButton203;
		private System.Windows.Forms.ToolBarButton toolBarButton204;
		private System.Windows.Forms.ToolBarButton toolBarButton205;
		private System.Windows.Forms.ToolBarButton toolBarButton206;
		private System.Windows.Forms.ToolBarButton toolBarButton207;
		private System.Windows.Forms.ToolBarButton toolBarButton208;
		private System.Windows.Forms.ToolBarButton toolBarButton209;
		private System.Windows.Forms.ToolBarButton toolBarButton301;
		private System.Windows.Forms.ToolBarButton toolBarButton302;
		private System.Windows.Forms.Panel panelInfo;
		private System.Windows.Forms.Panel panelSearch;

		#endregion



		#region Declarations

		#region Private

			#region Object

		/// <summary>
		/// _dv is the view of _dbExData and _bmb is the parent form's binding manager for that
		/// view; BindData sets them and UnbindData clears them, and the private navigation methods
		/// use them without null checks, so they run only while _dataBindingEnabled is true.
		/// </summary>
		private AwDbExData _dbExData = null;
		private System.Data.DataView _dv = null;
		private System.Windows.Forms.BindingManagerBase _bmb = null;

			#endregion

			#region Value Type

		private string _srcFileName = "";
		private string _srcTableName = "";
		private string _sql = "";
		/// <summary>
		/// True only after BindData has filled the data and obtained the binding manager; while
		/// false, the public properties return null or -1 and Navigate stops right after the
		/// request event.
		/// </summary>
		private bool _dataBindingEnabled = false;

		private string _searchColName = "";
		private string _sortText = "";

		private ListBox _navigateListBox = null;
		/// <summary>
		/// Number of items the list box shows at once, rounded up, recomputed on its Resize; refill
		/// and sort use it to keep the current position inside the visible window.
		/// </summary>
		private int _navigateListBoxRowCount = 0;
		/// <summary>
		/// Scroll position and selection saved before a navigation, in navigateSub1 or, for list
		/// box moves, in navigateListBox_Enter, and written back after the row is saved so the list
		/// stays where the user left it.
		/// </summary>
		private int _navigateListBoxTopIndex = 0;
		private int _navigateListBoxSelectedIndex = 0;
		/// <summary>
		/// Current item saved before the pending edit is written; navigateSub2 performs Move,
		/// MoveFirst, MovePrevious, MoveNext or MoveLast only while the current item still equals
		/// this saved one.
		/// </summary>
		private Object _bmbCurrent = null;
		/// <summary>
		/// Result of navigateSub1 at MouseDown, read at MouseUp to decide whether navigateSub2
		/// runs.
		/// </summary>
		private AwNavigateResult _listBoxNavigateResult = AwNavigateResult.Completed;
		/// <summary>
		/// Set after Add succeeds and cleared by Update; a Search while it is set reloads the rows
		/// from the source first.
		/// </summary>
		private bool _newRowAdded = false;
		/// <summary>
		/// Set by Ctrl+Enter in the form's KeyDown so that the KeyPress following for the same key
		/// is marked handled and the Enter character goes no further.
		/// </summary>
		private bool _keyCancelRequested = false;

		/// <summary>
		/// Copies of the values set through Dock and TabStop, applied again in the Load handler.
		/// </summary>
		private DockStyle _dock = DockStyle.Top;
		private bool _tabStop = false;

			#endregion

			#region Array

				#region Dynamic

		/// <summary>
		/// Column names and values supplied by the NavigateRequested handler: the current-row pairs
		/// are written into the current row after a successful save, the new-row pairs seed the row
		/// created by Add. Each name array must match its value array in length, or both must be
		/// null, as checkParameterValue enforces.
		/// </summary>
		private string[] _navigateCurrentRowColsName = null;
		private object[] _navigateCurrentRowColsValue = null;
		private string[] _navigateNewRowColsName = null;
		private object[] _navigateNewRowColsValue = null;

				#endregion

			#endregion

		/// <summary>
		/// Reset to true before each navigation; the request handler can turn off the Yes/No prompt
		/// of Delete for that one navigation.
		/// </summary>
		private bool _deleteConfirmation = true;
		/// <summary>
		/// Reported in NavigateCompleted; starts as Unchanged for each navigation and becomes
		/// Modified after a saved edit, a successful Add or Delete, or an Update reload.
		/// </summary>
		private AwDataState _navigateDataState = AwDataState.Unchanged;

		#endregion

		#region Event

		[Category("Navigate")]
		public event AwNavigateRequestedEventHandler NavigateRequested;
		[Category("Navigate")]
		public event AwNavigateCompletedEventHandler NavigateCompleted;

		#endregion

		#region Enum

		/// <summary>
		/// Outcome of updateCurrentRow: Failed and Conflicted stop the navigation, NotFound means
		/// there are no rows, and Unchanged and Succeeded let it go on.
		/// </summary>
		private enum updateRowResult { Succeeded, Failed, Unchanged, Conflicted, NotFound }

		#endregion

		#endregion



		#region Constructor

		public AwDbNavigate()
		{
			//------------------
			// Required for Windows Form Designer support.
			//------------------
			InitializeComponent();
		}

		#endregion



		#region Properties

		#region Appearance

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

		#endregion

		#region Binding

		[Browsable(false)]
		public BindingManagerBase BindingManagerBase
		{
			get { return _bmb; }
		}

		[Browsable(false)]
		public AwDbExData DbExData
		{
			get
			{
				if (_dataBindingEnabled)
					return _dbExData;
				else
					return null;
			}
		}

		[Browsable(false)]
		public DataView View
		{
			get
			{
				if (_dataBindingEnabled)
					return _dbExData.View;
				else
					return null;
			}
		}

		/// <summary>
		/// The manager's list is _dv, so its Position indexes the view in its current sort and
		/// filter order; returns null when there are no rows or nothing is bound.
		/// </summary>
		[Browsable(false)]
		public DataRowView CurrentRow
		{
			get
			{
				if (_dataBindingEnabled)
					if (0 < _bmb.Count)
						return _dv[_bmb.Position];
					else
						return null;
				else
					return null;
			}
		}

		[Browsable(false)]
		public int CurrentRowPosition
		{
			get
			{
				if (_dataBindingEnabled)
					return _bmb.Position;
				else
					return -1;
			}
			set
			{
				if (_dataBindingEnabled)
				{
					_bmb.Position = value;
					UpdateInformation();
				}
			}
		}

		[Browsable(false)]
		public string SearchColName
		{
			get { return _searchColName; }
			set { _searchColName = value; }
		}

		[Browsable(false)]
		public string SortText
		{
			get { return _sortText; }
			set { _sortText = value; }
		}

		#endregion

		#region Control

		[Browsable(false)]
		public string RowNumberDisplayText
		{
			get { return textRowNumber.Text; }
			set { textRowNumber.Text = value; }
		}

		[Browsable(false)]
		public string RowCountDisplayText
		{
			get { return labelRowCount.Text; }
			set { labelRowCount.Text = value; }
		}

		[Browsable(false)]
		public string SearchDisplayText
		{
			get { return textSearch.Text; }
			set { textSearch.Text = value; }
		}

		[Browsable(false)]
		public bool SortEnabled
		{
			get { return toolBarButton208.Pushed; }
			set { toolBarButton208.Pushed = value; }
		}

		[Browsable(false)]
		public ListBox NavigateListBox
		{
			get { return _navigateListBox; }

			// Each non-null assignment adds the four list box handlers to that box and computes
			// its visible row count at once.
			set
			{
				_navigateListBox = value;

				if (_navigateListBox != null)
				{
					_navigateListBox.TabStop = false;
					_navigateListBox.Enter +=
						new System.EventHandler(this.navigateListBox_Enter);
					_navigateListBox.MouseDown +=
						new System.Windows.Forms.MouseEventHandler(this.navigateListBox_MouseDown);
					_navigateListBox.MouseUp +=
						new System.Windows.Forms.MouseEventHandler(this.navigateListBox_MouseUp);
					_navigateListBox.Resize +=
						new System.EventHandler(this.navigateListBox_Resize);
					navigateListBox_Resize(null, null);
				}
			}
		}

		#endregion

		#endregion



		#region Methods

		/// <summary>
		/// Returns false if GetUnSystemFields throws or Fill fails; _dv and _bmb are replaced only
		/// after Fill succeeds, and ParentForm must already be set because the binding manager
		/// comes from the form's BindingContext.
		/// </summary>
		public bool BindData(string srcFileName, string srcTableName, string sql)
		{
			// Cleared first; it becomes true again only when every step below succeeds, so a
			// failed call leaves the control unbound.
			_dataBindingEnabled = false;

			//-----
			// Back up
			//-----
			_srcFileName = srcFileName;
			_srcTableName = srcTableName;
			_sql = sql;

			//-----
			// Remake
			//-----
			_dbExData = new AwDbExData(_srcFileName, _srcTableName);

			// Set Edit Cols
			try
			{
				AwDao dao = new AwDao();
				// The fields returned by GetUnSystemFields become the editable columns; any
				// exception here makes BindData return false.
				_dbExData.EditColsName = dao.GetUnSystemFields(_srcFileName, _srcTableName, false);
			}
			catch
			{
				return false;
			}

			if (!_dbExData.Fill(sql))
				return false;

			_dv = _dbExData.View;
			// Controls on the same form bound to this DataView through the form's BindingContext
			// share this manager and so its position.
			_bmb = this.ParentForm.BindingContext[_dv];

			_dataBindingEnabled = true;

			// for RowNumberDisplayText & RowCountDisplayText
			UpdateInformation();

			return true;
		}

		/// <summary>
		/// Only drops references: controls bound to the old view keep their bindings, and the row
		/// number and count displays keep their last text.
		/// </summary>
		public void UnbindData()
		{
			// No error occurs even if nothing is bound.
			_srcFileName = "";
			_srcTableName = "";
			_sql = "";
			_dbExData = null;
			_dv = null;
			_bmb = null;
			_dataBindingEnabled = false;
		}

		/// <summary>
		/// Runs the two halves in order, because navigateSub2 needs what navigateSub1 saved:
		/// _bmbCurrent, the list box indexes and the column pairs. A navigation the request handler
		/// cancels returns Uncompleted here without any NavigateCompleted; a failed save raises
		/// NavigateCompleted inside navigateSub1.
		/// </summary>
		public AwNavigateResult Navigate(
			AwNavigateType navigateType)
		{
			if (navigateSub1(navigateType) == AwNavigateResult.Uncompleted)
				return AwNavigateResult.Uncompleted;
			if (!_dataBindingEnabled)
				return AwNavigateResult.Completed;

			return navigateSub2(navigateType);
		}

		/// <summary>
		/// Shows the position one-based beside the row count: position 0 of 5 rows displays 1 and
		/// 5.
		/// </summary>
		public void UpdateInformation()
		{
			if (_bmb != null)
			{
				textRowNumber.Text = Convert.ToString(_bmb.Position + 1);
				labelRowCount.Text = _bmb.Count.ToString();
			}
		}

		#endregion



		#region Privates

		#region Common

		/// <summary>
		/// Before Process
		/// </summary>
		/// <returns></returns>
		private AwNavigateResult navigateSub1(
			AwNavigateType navigateType)
		{
			//-----
			// Preparation
			//-----
			_navigateCurrentRowColsName = null;
			// Clears what the previous request handler supplied, so a navigation with no
			// NavigateRequested handler uses no column pairs and asks before deleting.
			_navigateCurrentRowColsValue = null;
			_navigateNewRowColsName = null;
			_navigateNewRowColsValue = null;
			_deleteConfirmation = true;
			_navigateDataState = AwDataState.Unchanged;

			//-----
			// Event NavigateRequested
			//-----
			if (NavigateRequested != null)
			{
				// The handler may cancel, which ends the navigation as Uncompleted, and supplies
				// the column pairs and the delete prompt setting for this navigation only.
				AwNavigateRequestedEventArgs e =
					new AwNavigateRequestedEventArgs(navigateType);
				NavigateRequested(this, e);
				if (e.Cancel)
					return AwNavigateResult.Uncompleted;
				_navigateCurrentRowColsName = e.CurrentRowModifyColsName;
				_navigateCurrentRowColsValue = e.CurrentRowModifyColsValue;
				_navigateNewRowColsName = e.NewRowModifyColsName;
				_navigateNewRowColsValue = e.NewRowModifyColsValue;
				_deleteConfirmation = e.DeleteConfirmation;
			}
			// Unbound: nothing to save, so the request event is all that happens.
			if (!_dataBindingEnabled)
				return AwNavigateResult.Completed;

			// Check
			checkParameterValue(_navigateCurrentRowColsName, _navigateCurrentRowColsValue);
			// Throws before anything is written if a name array and its value array do not pair
			// up.
			checkParameterValue(_navigateNewRowColsName, _navigateNewRowColsValue);

			//-----
			// Back up
			//-----
			if (0 < _bmb.Count)
				_bmbCurrent = _bmb.Current;
			else
				_bmbCurrent = null;
			// For MoveByListBox the indexes are kept from navigateListBox_Enter, which ran before
			// the click.
			if (_navigateListBox != null)
				if (navigateType != AwNavigateType.MoveByListBox)
				{
					_navigateListBoxTopIndex = _navigateListBox.TopIndex;
					_navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex;
				}
			// Suspends redraw of the list box and of bound combo boxes; both return paths below
			// call boundControlsEndUpdate.
			this.boundControlsBeginUpdate();

			// .NET's EndCurrentEdit pulls the bound controls' values, Mono's does not: the focused
			// control, whose edit is not yet validated (a shortcut key keeps the focus), is written here.
			for (int intCnt = 0; intCnt < _bmb.Bindings.Count; intCnt++)
				if (_bmb.Bindings[intCnt].Control.Focused)
					_bmb.Bindings[intCnt].WriteValue();

			//-----
			// Update
			//-----
			if (navigateType == AwNavigateType.CancelEdit)
				if (0 < _bmb.Count)
				{
					// CancelEdit discards the uncommitted edit of the view row, and RefreshRow
					// then reloads that row before updateCurrentRow runs.
					_dv[_bmb.Position].CancelEdit();
					_dbExData.RefreshRow(_bmb.Position);
				}

			// Runs for every navigation type, so moving, adding, sorting or searching first saves
			// the current row; a Failed or Conflicted save stops the navigation.
			updateRowResult updateRowResult =
				updateCurrentRow(
					_navigateCurrentRowColsName, _navigateCurrentRowColsValue);
			// .NET's CurrencyManager shows a changed current row (stamped, reloaded) in the bound
			// controls, Mono's does not: they read it again.
			if (0 < _bmb.Count)
				for (int intCnt = 0; intCnt < _bmb.Bindings.Count; intCnt++)
					_bmb.Bindings[intCnt].ReadValue();

			// for ListBox Navigation Control
			if (_navigateListBox != null)
				_navigateListBox.TopIndex = _navigateListBoxTopIndex;

			//-----
			// Judgment
			//-----
			switch (updateRowResult)
			{
				// A failed or conflicted save ends the navigation here: for Sort the pushed state
				// is toggled back, undoing the toggle made in toolBar2_ButtonClick, and
				// NavigateCompleted reports Uncompleted.
				case AwDbNavigate.updateRowResult.Failed:
				case AwDbNavigate.updateRowResult.Conflicted:

					// restore
					this.boundControlsEndUpdate();
					UpdateInformation();
					if (navigateType == AwNavigateType.Sort)
						toolBarButton208.Pushed = !toolBarButton208.Pushed;

					// Event NavigateCompleted
					if (NavigateCompleted != null)
						NavigateCompleted(
							this,
							new AwNavigateCompletedEventArgs(
							navigateType,
							AwNavigateResult.Uncompleted,
							_navigateDataState));

					return AwNavigateResult.Uncompleted;

				case AwDbNavigate.updateRowResult.Succeeded:
					_navigateDataState = AwDataState.Modified;
					// Otherwise AwDataState.Unchanged

					break;
			}

			// restore
			this.boundControlsEndUpdate();

			return AwNavigateResult.Completed;
		}

		/// <summary>
		/// After Process
		/// </summary>
		/// <returns></returns>
		private AwNavigateResult navigateSub2(
			AwNavigateType navigateType)
		{
			// Stays Completed unless Add or Delete fails below; it is both returned and reported
			// in NavigateCompleted.
			AwNavigateResult navigateResult = AwNavigateResult.Completed;

			//-----
			// CurrentRow
			//-----
			if (0 < _bmb.Count && object.Equals(_bmb.Current, _bmbCurrent))
			{
				switch (navigateType)
				{
					case AwNavigateType.Move:
						// Move reads the target from the row number box, one-based: text 12 goes
						// to position 11, and positionMove clamps it to the rows there are.
						// textRowNumber_Leave puts 1 in place of any non-digit text before it
						// navigates.
						positionMove(int.Parse(RowNumberDisplayText) - 1);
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

			//-----
			// NavigateType
			//-----
			this.boundControlsBeginUpdate();

			switch (navigateType)
			{
				case AwNavigateType.Add:
					this.boundControlsEndUpdate();
					// AddNewRow receives the new-row pairs from the request handler; on success
					// positionMoveNew clears search and sort and moves to the last row.
					if (_dbExData.AddNewRow(
						_navigateNewRowColsName, _navigateNewRowColsValue, true))
					{
						positionMoveNew();
						_newRowAdded = true;
						_navigateDataState = AwDataState.Modified;
					}
					else
					{
						navigateResult = AwNavigateResult.Uncompleted;
					}
					break;

				case AwNavigateType.Delete:
					// Any Delete outcome, success or not, puts the list box back to the scroll
					// position saved before the navigation.
					if (deleteCurrentRow())
					{
						_navigateDataState = AwDataState.Modified;
					}
					else
					{
						navigateResult = AwNavigateResult.Uncompleted;
					}
					// for ListBox Navigation Control
					if (_navigateListBox != null)
						_navigateListBox.TopIndex = _navigateListBoxTopIndex;

					break;

				case AwNavigateType.Update:
					// refill reloads all rows, so a later Search needs no reload of its own for
					// the added row.
					refill();
					_newRowAdded = false;
					_navigateDataState = AwDataState.Modified;
					// for ListBox Navigation Control
					if (_navigateListBox != null)
						_navigateListBox.TopIndex = _navigateListBoxTopIndex;
					break;

				case AwNavigateType.Sort:
					this.sort(_sortText);
					// for ListBox Navigation Control
					if (_navigateListBox != null)
						_navigateListBox.TopIndex = _navigateListBoxTopIndex;
					break;

				case AwNavigateType.Search:
					// After an Add with no Update since, the rows are reloaded from the source
					// before the filter is applied.
					if (_newRowAdded)
					{
						this.refill();
						_newRowAdded = false;
					}
					this.search(SearchDisplayText);
					break;
				case AwNavigateType.ClearSearch:
					// Empties the search box and removes the filter; positionMove inside search
					// keeps the old position in range.
					SearchDisplayText = "";
					search("");
					break;
			}
			this.boundControlsEndUpdate();

			//-----
			// Finalization
			//-----
			UpdateInformation();

			// Event NavigateCompleted
			if (NavigateCompleted != null)
				NavigateCompleted(
					this, 
					new AwNavigateCompletedEventArgs(
						navigateType,
						navigateResult,
						_navigateDataState));

			return navigateResult;
		}

		#endregion

		#region Navigation methods

		/// <summary>
		/// Custom moving
		/// </summary>
		private void positionMove(int position)
		{
			// Clamps into 0..Count-1: with 5 rows, -3 becomes 0 and 9 becomes 4; with no rows any
			// value becomes -1.
			if (position < 0)
				position = 0;
			else if (_bmb.Count - 1 < position)
				position = _bmb.Count - 1;

			_bmb.Position = position;
		}

		/// <summary>
		/// Moving to the First record
		/// </summary>
		private void positionMoveFirst()
		{
			if (0 < _bmb.Count)
				_bmb.Position = 0;
		}

		/// <summary>
		/// Moving to the Previous records
		/// </summary>
		private void positionMovePrevious()
		{
			// Stays on the first row rather than wrapping; positionMoveNext likewise stays on the
			// last.
			if (0 < _bmb.Count)
				if (0 < _bmb.Position)
					_bmb.Position--;
		}

		/// <summary>
		/// Moving to the Next records
		/// </summary>
		private void positionMoveNext()
		{
			if (0 < _bmb.Count)
				if (_bmb.Position < _bmb.Count - 1)
					_bmb.Position++;
		}

		/// <summary>
		/// Moving to the Last record
		/// </summary>
		private void positionMoveLast()
		{
			if (0 < _bmb.Count)
				_bmb.Position = _bmb.Count - 1;
		}

		/// <summary>
		/// Move a New record
		/// </summary>
		private void positionMoveNew()
		{
			// Empties the search box, removes the row filter and the sort and releases the sort
			// button, so every row is visible and unsorted before the move to the last row.
			SearchDisplayText = "";
			search("");
			toolBarButton208.Pushed = false;
			_dv.Sort = "";
			positionMoveLast();
		}

		#endregion

		#region Methods for mainly DataView

		/// <summary>
		/// Refresh to newest data.
		/// </summary>
		private void refill()
		{
			// Change a mouse cursor.
			System.Windows.Forms.Cursor tempCursor = System.Windows.Forms.Cursor.Current;
			// Shows the wait cursor for the reload; both exits put the previous cursor back.
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

			// With no rows there is no key to come back to, so the data is only reloaded.
			if (_bmb.Count == 0)
			{
				_dbExData.Clear();
				_dbExData.Refill();
				System.Windows.Forms.Cursor.Current = tempCursor;
				return;
			}

			// Back up
			int tempPosition = _bmb.Position;
			// The key and position are read before Clear, after which the row no longer exists in
			// the view.
			object[] colsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);
			_bmb.EndCurrentEdit();

			// Refill
			_dbExData.Clear();
			_dbExData.Refill();

			// Reset position
			int rowIndex = _dbExData.GetRowIndex(colsValue);
			// Comes back to the same key's new index if it is still there, else to the old
			// position if in range, else to the last row. Example: at position 7 of 8 rows, if
			// that row is gone and 6 rows come back, the position becomes 5.
			if (0 <= rowIndex)
				_bmb.Position = rowIndex;
			else if (tempPosition < _bmb.Count)
				_bmb.Position = tempPosition;
			else
				_bmb.Position = _bmb.Count - 1;
			// Shifts the saved top index so the position is visible: with 10 visible rows, top 0
			// and position 14, top becomes 14 - 9 = 5; with top 20 and position 3, top becomes 3.
			// The Update and Sort branches of navigateSub2 write it to the list box.
			if (_bmb.Position < _navigateListBoxTopIndex)
				_navigateListBoxTopIndex = _bmb.Position;
			else if (_navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1))
				_navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1);

			// Change a mouse cursor.
			System.Windows.Forms.Cursor.Current = tempCursor;
		}

		/// <summary>
		/// Update the current record.
		/// </summary>
		private updateRowResult updateCurrentRow(
			string[] targetColsName, object[] targetColsValue)
		{
			// Second check of the same pairs navigateSub1 already checked.
			checkParameterValue(targetColsName, targetColsValue);

			// NotFound: with no rows there is nothing to save.
			if (_bmb.Count == 0)
				return updateRowResult.NotFound;

			// Back up
			updateRowResult returnValue;
			// The key is taken before EndCurrentEdit commits the bound controls' pending values;
			// UpdateRow then locates and writes the row by that key.
			object[] PK_Value = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);
			_bmb.EndCurrentEdit();

			// Update
			AwUpdateRowResult updateResult = _dbExData.UpdateRow(PK_Value);
			switch (updateResult)
			{

				// Someone else changed the stored row: the list box goes back to its saved
				// selection and scroll, redraw is resumed and suspended again so the restored list
				// is painted before the message box, the user is told, and the row is reloaded; a
				// reload that fails means the row is gone, so everything is reloaded.
				case AwUpdateRowResult.ConflictSrcModified:

					// for ListBox Navigation Control
					if (_navigateListBox != null)
					{
						_navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex;
						_navigateListBox.TopIndex = _navigateListBoxTopIndex;
						boundControlsEndUpdate();
						boundControlsBeginUpdate();
					}
					// Inform and refill
					string message =
						"Current record was updated by an other user. Change is canceled and the latest data is loaded.    ";
					MessageBox.Show(message, "Confirmation",
						MessageBoxButtons.OK, MessageBoxIcon.Information);

					AwRefreshRowResult refreshRowResult = _dbExData.RefreshRow(PK_Value);

					// It is after an other user deleted the record. 
					if (refreshRowResult == AwRefreshRowResult.Failed)
						refill();

					returnValue = updateRowResult.Conflicted;
					break;

				// The stored row is gone: after the same list box restore and message, the local
				// row is deleted too through DeleteRow with the same key.
				case AwUpdateRowResult.ConflictSrcDeleted:

					// for ListBox Navigation Control
					if (_navigateListBox != null)
					{
						_navigateListBox.SelectedIndex = _navigateListBoxSelectedIndex;
						_navigateListBox.TopIndex = _navigateListBoxTopIndex;
						boundControlsEndUpdate();
						boundControlsBeginUpdate();
					}
					// Inform and delete
					message =
						"Current record was deleted by an other user. Change is canceled and deleted.    ";
					MessageBox.Show(message, "Confirmation",
						MessageBoxButtons.OK, MessageBoxIcon.Information);
					_dbExData.DeleteRow(PK_Value, true);
					returnValue = updateRowResult.Conflicted;
					break;

				case AwUpdateRowResult.Succeeded:
					// After a saved edit, the request handler's current-row pairs are written into
					// the row and saved with a second UpdateRow.
					if (targetColsName != null && targetColsValue != null)
					{
						// Change for RowUpdated
						DataRow row = _dbExData.GetDataRow(PK_Value);
						for (int intCnt = 0; intCnt < targetColsName.Length; intCnt++)
							row[targetColsName[intCnt]] = targetColsValue[intCnt];
						row.EndEdit();
						_dbExData.UpdateRow(PK_Value);
					}
					returnValue = updateRowResult.Succeeded;
					break;

				case AwUpdateRowResult.Unchanged:
					returnValue = updateRowResult.Unchanged;
					break;

				case AwUpdateRowResult.Failed:
				default:
					returnValue = updateRowResult.Failed;
					break;
			}

			return returnValue;
		}

		/// <summary>
		/// Delete current record.
		/// </summary>
		/// <returns></returns>
		private bool deleteCurrentRow()
		{
			bool returnValue = true;
			// With no rows there is nothing to delete, reported as a failed Delete.
			if (_bmb.Count == 0)
				return false;

			if (_deleteConfirmation)
			{
				string message = "Do you permit the deletion of this record?    ";
				DialogResult result = MessageBox.Show(
					message, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information);
				// Choosing No ends the Delete as Uncompleted without touching the data.
				if (result == DialogResult.No)
					return false;
			}

			// Back up
			object[] PK_Value = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);
			_bmb.EndCurrentEdit();

			// Delete
			AwDeleteRowResult deleteRowResult = _dbExData.DeleteRow(PK_Value, true);
			// Only ConflictSrcModified and Failed make the Delete Uncompleted; any other result
			// keeps returnValue true.
			switch (deleteRowResult)
			{
				case AwDeleteRowResult.ConflictSrcModified:
					// Inform and refill
					string message =
						"Current record was updated by an other user. Deletion is " +
						"canceled and the latest data is loaded.    ";
					MessageBox.Show(message, "Confirmation",
						MessageBoxButtons.OK, MessageBoxIcon.Information);

					_dbExData.RefreshRow(PK_Value);
					// .NET's CurrencyManager shows the reloaded row in the bound controls, Mono's does not.
					for (int intCnt = 0; intCnt < _bmb.Bindings.Count; intCnt++)
						_bmb.Bindings[intCnt].ReadValue();
					returnValue = false;
					break;

				// A failed delete reloads all rows from the source and counts as Uncompleted.
				case AwDeleteRowResult.Failed:
					refill();
					returnValue = false;
					break;
			}

			return returnValue;
		}

		/// <summary>
		/// Determine Sort
		/// </summary>
		/// <param name="sortText"></param>
		private void sort(string sortText)
		{
			// With no rows the view keeps its sort, though the button state has already changed.
			if (_bmb.Count == 0)
				return;

			// Back up
			int tempPosition = _bmb.Position;
			Object[] colsValue = _dbExData.GetPrimaryKeyColsValue(_bmb.Position);

			// Sort
			if (toolBarButton208.Pushed)
				_dv.Sort = sortText;
			else
				_dv.Sort = "";

			// Reset position
			int rowIndex = _dbExData.GetRowIndex(colsValue);
			// Same restore as in refill: the row is found again by key in the new order, so a row
			// at position 0 that sorts to the end stays selected at its new index.
			if (0 <= rowIndex)
				_bmb.Position = rowIndex;
			else if (tempPosition < _bmb.Count)
				_bmb.Position = tempPosition;
			else
				_bmb.Position = _bmb.Count - 1;
			if (_bmb.Position < _navigateListBoxTopIndex)
				_navigateListBoxTopIndex = _bmb.Position;
			else if (_navigateListBoxTopIndex < _bmb.Position - (_navigateListBoxRowCount - 1))
				_navigateListBoxTopIndex = _bmb.Position - (_navigateListBoxRowCount - 1);
		}

		/// <summary>
		/// It determines RowFilter.
		/// </summary>
		/// <param name="searchText"></param>
		private void search(string searchText)
		{
			// Builds a contains match: with column Name and text ab'c the filter is Name Like
			// '*ab''c*', the quote doubled for the filter syntax. With no search column or empty
			// text the filter is removed.
			string condition;

			// Brackets and the wildcards * and % typed by the user are put in brackets, so that
			// they match as themselves: a*b becomes a[*]b.
			if (searchText != "")
				if (_searchColName != "")
					condition = _searchColName + " Like '*" + Regex.Replace(searchText.Replace("'", "''"), @"[\[\]*%]", "[$0]") + "*'";
				else condition = "";
			else
				condition = "";

			// Mono's CurrencyManager keeps a position past the filtered rows (.NET's brings it back):
			// filtered from the first row, the position is set again afterwards.
			int tempPosition = _bmb.Position;
			if (0 < _bmb.Count)
				_bmb.Position = 0;
			_dv.RowFilter = condition;
			// positionMove clamps the old position into the filtered count: at position 8 with 3
			// matching rows the position becomes 2.
			positionMove(tempPosition);
		}

		#endregion

		/// <summary>
		/// Allows both arrays null, or both non-null with equal length; a single null or a length
		/// mismatch throws a plain Exception, which the shown callers do not catch.
		/// </summary>
		private void checkParameterValue(string[] colsName, object[] colsValue)
		{
			string message = "Error : A value is not right.    ";

			// If a value isn't right, it sends it to Exceptions.
			if (colsName != null && colsValue != null)
			{
				if (colsName.Length != colsValue.Length)
					throw new Exception(message);
			}
			else if (colsName == null && colsValue != null)
				throw new Exception(message);
			else if (colsName != null && colsValue == null)
				throw new Exception(message);
		}

		/// <summary>
		/// Only controls whose type is exactly ComboBox are suspended; a class derived from
		/// ComboBox fails the GetType comparison.
		/// </summary>
		private void boundControlsBeginUpdate()
		{
			if (_navigateListBox != null)
				_navigateListBox.BeginUpdate();

			for (int intCnt = 0; intCnt < _bmb.Bindings.Count; intCnt++)
			{
				if (_bmb.Bindings[intCnt].Control.GetType() == typeof(ComboBox))
				{
					ComboBox comboBox = (ComboBox)_bmb.Bindings[intCnt].Control;
					comboBox.BeginUpdate();
				}
			}
		}

		/// <summary>
		/// Update() paints each control at once instead of waiting for the next paint message.
		/// </summary>
		private void boundControlsEndUpdate()
		{
			if (_navigateListBox != null)
			{
				_navigateListBox.EndUpdate();
				_navigateListBox.Update();
			}

			for (int intCnt = 0; intCnt < _bmb.Bindings.Count; intCnt++)
			{
				if (_bmb.Bindings[intCnt].Control.GetType() == typeof(ComboBox))
				{
					ComboBox comboBox = (ComboBox)_bmb.Bindings[intCnt].Control;
					comboBox.EndUpdate();
					comboBox.Update();
				}
			}
		}

		#endregion



		#region Event Handler (For KeyDown, KeyPress)

		/// <summary>
		/// ParentForm must be set by now, as the form's KeyDown and KeyPress are hooked; the form
		/// raises those for keys typed into child controls only when its KeyPreview is true.
		/// </summary>
		private void AwDbNavigate_Load(object sender, System.EventArgs e)
		{
			// The sequence was decided so that the value of the appearance
			// property might be succeeded by the one which is not the default value.
			Dock = _dock;
			TabStop = _tabStop;

			// for KeyDown & KeyPress EventHandler
			this.ParentForm.KeyDown +=
				new System.Windows.Forms.KeyEventHandler(this.parentForm_KeyDown);
			this.ParentForm.KeyPress +=
				new System.Windows.Forms.KeyPressEventHandler(this.parentForm_KeyPress);
		}

		private void AwDbNavigate_Resize(object sender, EventArgs e)
		{
			// Keeps the control exactly as tall as the toolbar panel, 24 pixels as designed,
			// whatever height docking gives it.
			this.Height = panelToolbar.Height;
		}

		private void AwDbNavigate_EnabledChanged(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Ctrl shortcuts go through the toolbar click handlers with the matching button, so they
		/// share the index mapping: Ctrl+Right reaches index 0 of toolBar2, MoveNext.
		/// </summary>
		private void parentForm_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (e.Control)
			{
				ToolBarButton tb = null;

				switch (e.KeyCode)
				{
					case Keys.Home:
						e.Handled = true;
						tb = toolBarButton101;
						toolBar1_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					// Left, Up
					case Keys.Left:
					case Keys.Up:
						e.Handled = true;
						tb = toolBarButton102;
						toolBar1_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					// Right, Down
					case Keys.Right:
					case Keys.Down:
						e.Handled = true;
						tb = toolBarButton201;
						toolBar2_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					case Keys.End:
						e.Handled = true;
						tb = toolBarButton202;
						toolBar2_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					case Keys.Insert:
						e.Handled = true;
						tb = toolBarButton204;
						toolBar2_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					case Keys.Delete:
						e.Handled = true;
						tb = toolBarButton205;
						toolBar2_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;

					case Keys.Enter:
						e.Handled = true;
						tb = toolBarButton206;
						// Update; the flag makes parentForm_KeyPress swallow the Enter character
						// that follows this key.
						_keyCancelRequested = true;
						toolBar2_ButtonClick(null,
							new ToolBarButtonClickEventArgs(tb));
						return;
				}

			}
		}

		private void parentForm_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			if (_keyCancelRequested)
			{
				e.Handled = true;
				_keyCancelRequested = false;
			}
		}

		#endregion

		#region Event Handler (For Button click)

		private void toolBar1_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			AwNavigateType navigateType = new AwNavigateType();
			// Maps the clicked button by its index in toolBar1; any other index only saves the
			// current row through UpdateCurrentRow.
			switch (toolBar1.Buttons.IndexOf(e.Button))
			{
				case 0: // MoveFirst
					navigateType = AwNavigateType.MoveFirst;
					break;
				case 1: // MovePrevious
					navigateType = AwNavigateType.MovePrevious;
					break;
				default: // UpdateCurrentRow
					navigateType = AwNavigateType.UpdateCurrentRow;
					break;
			}
			Navigate(navigateType);
		}

		private void toolBar2_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			AwNavigateType navigateType = new AwNavigateType();
			// Indexes 2, 6 and 8 are separators and fall to UpdateCurrentRow. Sort toggles the
			// button before Navigate, so sort sees the new state, and navigateSub1 toggles it back
			// if the save fails.
			switch (toolBar2.Buttons.IndexOf(e.Button))
			{
				case 0: // MoveNext
					navigateType = AwNavigateType.MoveNext;
					break;
				case 1: // MoveLast
					navigateType = AwNavigateType.MoveLast;
					break;
				case 3: // Add
					navigateType = AwNavigateType.Add;
					break;
				case 4: // Delete
					navigateType = AwNavigateType.Delete;
					break;
				case 5: // Update
					navigateType = AwNavigateType.Update;
					break;
				case 7: // Sort
					navigateType = AwNavigateType.Sort;
					toolBarButton208.Pushed = !toolBarButton208.Pushed;
					break;
				default: // UpdateCurrentRow
					navigateType = AwNavigateType.UpdateCurrentRow;
					break;
			}
			Navigate(navigateType);
		}

		private void toolBar3_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			AwNavigateType navigateType = new AwNavigateType();
			// Index 0 filters by the search box text, index 1 clears it; the third case is never
			// reached by the two buttons.
			switch (toolBar3.Buttons.IndexOf(e.Button))
			{
				case 0: // Search
					navigateType = AwNavigateType.Search;
					break;
				case 1:
					navigateType = AwNavigateType.ClearSearch;
					break;
				default: // UpdateCurrentRow
					navigateType = AwNavigateType.UpdateCurrentRow;
					break;
			}
			Navigate(navigateType);
		}

		#endregion

		#region Event Handler (For ListBox Navigation Control)

		/// <summary>
		/// Back data up at time of entrances of ListBox.
		/// </summary>
		private void navigateListBox_Enter(object sender, EventArgs e)
		{
			// Back up
			if (_bmb != null && 0 < _bmb.Count)
				_bmbCurrent = _bmb.Current;
			else
				_bmbCurrent = null;
			// Saved here because navigateSub1 skips this backup for MoveByListBox.
			if (_navigateListBox != null)
			{
				_navigateListBoxTopIndex = _navigateListBox.TopIndex;
				_navigateListBoxSelectedIndex = _navigateListBox.SelectedIndex;
			}
		}

		private void navigateListBox_MouseDown(object sender,
			System.Windows.Forms.MouseEventArgs e)
		{
			// First half only: saves the edit of the row being left; the result decides at MouseUp
			// whether the second half runs.
			_listBoxNavigateResult = navigateSub1(AwNavigateType.MoveByListBox);
		}

		private void navigateListBox_MouseUp(object sender,
			System.Windows.Forms.MouseEventArgs e)
		{
			// A move cancelled at MouseDown, or whose save failed there, ends there as Uncompleted.
			if (_dataBindingEnabled && _listBoxNavigateResult == AwNavigateResult.Completed)
				navigateSub2(AwNavigateType.MoveByListBox);
			UpdateInformation();

			// Moves the focus off the list box onto textDummy.
			textDummy.Focus();
		}

		private void navigateListBox_Resize(object sender, System.EventArgs e)
		{
			// Visible item count rounded up: a 100-pixel area with 13-pixel items gives ceiling of
			// 7.69, which is 8, counting a partly shown row.
			if (_navigateListBox != null)
				_navigateListBoxRowCount = (int) System.Math.Ceiling(
					_navigateListBox.DisplayRectangle.Height / (float)_navigateListBox.ItemHeight);
		}

		#endregion

		#region Event Handler (For TextBox Navigation Control)

		private void textRowNumber_KeyDown(object sender,
			System.Windows.Forms.KeyEventArgs e)
		{
			// Moving the focus away raises Leave, which runs the Move.
			if (e.KeyCode == Keys.Enter)
				textDummy.Focus();
		}

		private void textRowNumber_KeyPress(object sender,
			System.Windows.Forms.KeyPressEventArgs e)
		{
			// Marks the carriage return handled so the box does not process it further.
			if (e.KeyChar == '\r')
				e.Handled = true;
		}

		private void textRowNumber_Leave(object sender, System.EventArgs e)
		{
			// Empty text or any non-digit becomes 1 before Move, so int.Parse in navigateSub2 gets
			// digits, and MaxLength 6 keeps the number within int. Runs on every Leave, so any
			// focus change away also moves.
			bool result = false;
			for (int intCnt = 0; intCnt < textRowNumber.Text.Length; intCnt++)
				if (!Char.IsDigit(textRowNumber.Text, intCnt))
					result = true;

			if (result || textRowNumber.Text.Length == 0)
				textRowNumber.Text = "1";

			Navigate(AwNavigateType.Move);
		}

		private void textSearch_KeyDown(object sender,
			System.Windows.Forms.KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Enter)
			{
				textDummy.Focus();
				// Enter runs Search as if the first button of toolBar3 were clicked.
				toolBar3_ButtonClick(null, new ToolBarButtonClickEventArgs(toolBarButton301));
			}
		}

		private void textSearch_KeyPress(object sender,
			System.Windows.Forms.KeyPressEventArgs e)
		{
			if (e.KeyChar == '\r')
				e.Handled = true;
		}

		#endregion

		#region Event Handler (For OnMouseWheel)

		/// <summary>
		/// Raises the MouseWheel event.
		/// </summary>
		protected override void OnMouseWheel(MouseEventArgs e)
		{
			if (_navigateListBox != null)
			{
				int index = _navigateListBox.TopIndex;
				// Scrolls three items per wheel notch of 120: one notch up, Delta 120, lowers
				// TopIndex by 3, clamped to 0 and to the last row; a partial notch below 120
				// scrolls nothing because of integer division.
				index -= e.Delta / 120 * 3;
				if (index < 0)
					index = 0;
				else if (_bmb != null && _bmb.Count - 1 < index)
					index = _bmb.Count - 1;
				_navigateListBox.TopIndex = index;
			}
		}

		#endregion

		#region Component Designer Code

		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AwDbNavigate));
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.textRowNumber = new System.Windows.Forms.TextBox();
			this.textSearch = new System.Windows.Forms.TextBox();
			this.panelToolbar = new System.Windows.Forms.Panel();
			this.panelSearch = new System.Windows.Forms.Panel();
			this.panelToolbar1 = new System.Windows.Forms.Panel();
			this.toolBar1 = new System.Windows.Forms.ToolBar();
			this.toolBarButton101 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton102 = new System.Windows.Forms.ToolBarButton();
			this.textDummy = new System.Windows.Forms.TextBox();
			this.panelToolbar2 = new System.Windows.Forms.Panel();
			this.toolBar2 = new System.Windows.Forms.ToolBar();
			this.toolBarButton201 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton202 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton203 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton204 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton205 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton206 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton207 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton208 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton209 = new System.Windows.Forms.ToolBarButton();
			this.panelToolbar3 = new System.Windows.Forms.Panel();
			this.toolBar3 = new System.Windows.Forms.ToolBar();
			this.toolBarButton301 = new System.Windows.Forms.ToolBarButton();
			this.toolBarButton302 = new System.Windows.Forms.ToolBarButton();
			this.panelInfo = new System.Windows.Forms.Panel();
			this.labelRowCount = new System.Windows.Forms.Label();
			this.labelNaviSeparator = new System.Windows.Forms.Label();
			this.panelToolbar.SuspendLayout();
			this.panelSearch.SuspendLayout();
			this.panelToolbar1.SuspendLayout();
			this.panelToolbar2.SuspendLayout();
			this.panelToolbar3.SuspendLayout();
			this.panelInfo.SuspendLayout();
			this.SuspendLayout();
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// textRowNumber
			// 
			this.textRowNumber.BackColor = System.Drawing.SystemColors.Window;
			this.textRowNumber.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textRowNumber.ForeColor = System.Drawing.SystemColors.WindowText;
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
			this.textRowNumber.Leave += new System.EventHandler(this.textRowNumber_Leave);
			this.textRowNumber.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textRowNumber_KeyDown);
			this.textRowNumber.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textRowNumber_KeyPress);
			// 
			// textSearch
			// 
			this.textSearch.BackColor = System.Drawing.SystemColors.Window;
			this.textSearch.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textSearch.Location = new System.Drawing.Point(3, 2);
			this.textSearch.Name = "textSearch";
			this.textSearch.Size = new System.Drawing.Size(116, 12);
			this.textSearch.TabIndex = 0;
			this.textSearch.TabStop = false;
			this.textSearch.Tag = "1";
			this.textSearch.Text = "";
			this.toolTip1.SetToolTip(this.textSearch, "Search Text");
			this.textSearch.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textSearch_KeyDown);
			this.textSearch.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textSearch_KeyPress);
			// 
			// panelToolbar
			// 
			this.panelToolbar.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.panelToolbar.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this.panelSearch,
																					   this.panelToolbar1,
																					   this.textDummy,
																					   this.panelToolbar2,
																					   this.panelToolbar3,
																					   this.panelInfo});
			this.panelToolbar.Name = "panelToolbar";
			this.panelToolbar.Size = new System.Drawing.Size(600, 24);
			this.panelToolbar.TabIndex = 0;
			// 
			// panelSearch
			// 
			this.panelSearch.BackColor = System.Drawing.SystemColors.Window;
			this.panelSearch.Controls.AddRange(new System.Windows.Forms.Control[] {
																					  this.textSearch});
			this.panelSearch.Location = new System.Drawing.Point(317, 4);
			this.panelSearch.Name = "panelSearch";
			this.panelSearch.Size = new System.Drawing.Size(120, 16);
			this.panelSearch.TabIndex = 4;
			// 
			// panelToolbar1
			// 
			this.panelToolbar1.Controls.AddRange(new System.Windows.Forms.Control[] {
																						this.toolBar1});
			this.panelToolbar1.Location = new System.Drawing.Point(2, 1);
			this.panelToolbar1.Name = "panelToolbar1";
			this.panelToolbar1.Size = new System.Drawing.Size(48, 23);
			this.panelToolbar1.TabIndex = 1;
			// 
			// toolBar1
			// 
			this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						this.toolBarButton101,
																						this.toolBarButton102});
			this.toolBar1.Divider = false;
			this.toolBar1.DropDownArrows = true;
			this.toolBar1.ImageList = this.imageList1;
			this.toolBar1.Name = "toolBar1";
			this.toolBar1.ShowToolTips = true;
			this.toolBar1.Size = new System.Drawing.Size(48, 23);
			this.toolBar1.TabIndex = 0;
			this.toolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
			this.toolBar1.Wrappable = false;
			// 
			// toolBarButton101
			// 
			this.toolBarButton101.ImageIndex = 0;
			this.toolBarButton101.ToolTipText = "Move to First Record (Ctrl+Home)";
			// 
			// toolBarButton102
			// 
			this.toolBarButton102.ImageIndex = 1;
			this.toolBarButton102.ToolTipText = "Move to Previous Record (Ctrl+Left)";
			// 
			// textDummy
			// 
			this.textDummy.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.textDummy.Location = new System.Drawing.Point(5, 5);
			this.textDummy.Name = "textDummy";
			this.textDummy.Size = new System.Drawing.Size(10, 12);
			this.textDummy.TabIndex = 0;
			this.textDummy.Text = "";
			// 
			// panelToolbar2
			// 
			this.panelToolbar2.Controls.AddRange(new System.Windows.Forms.Control[] {
																						this.toolBar2});
			this.panelToolbar2.Location = new System.Drawing.Point(158, 1);
			this.panelToolbar2.Name = "panelToolbar2";
			this.panelToolbar2.Size = new System.Drawing.Size(156, 23);
			this.panelToolbar2.TabIndex = 3;
			// 
			// toolBar2
			// 
			this.toolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar2.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						this.toolBarButton201,
																						this.toolBarButton202,
																						this.toolBarButton203,
																						this.toolBarButton204,
																						this.toolBarButton205,
																						this.toolBarButton206,
																						this.toolBarButton207,
																						this.toolBarButton208,
																						this.toolBarButton209});
			this.toolBar2.Divider = false;
			this.toolBar2.DropDownArrows = true;
			this.toolBar2.ImageList = this.imageList1;
			this.toolBar2.Name = "toolBar2";
			this.toolBar2.ShowToolTips = true;
			this.toolBar2.Size = new System.Drawing.Size(156, 23);
			this.toolBar2.TabIndex = 0;
			this.toolBar2.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.toolBar2.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar2_ButtonClick);
			this.toolBar2.Wrappable = false;
			// 
			// toolBarButton201
			// 
			this.toolBarButton201.ImageIndex = 2;
			this.toolBarButton201.ToolTipText = "Move to Next Record (Ctrl+Right)";
			// 
			// toolBarButton202
			// 
			this.toolBarButton202.ImageIndex = 3;
			this.toolBarButton202.ToolTipText = "Move to Last Record (Ctrl+End)";
			// 
			// toolBarButton203
			// 
			this.toolBarButton203.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarButton204
			// 
			this.toolBarButton204.ImageIndex = 4;
			this.toolBarButton204.ToolTipText = "Add New Record (Ctrl+Insert)";
			// 
			// toolBarButton205
			// 
			this.toolBarButton205.ImageIndex = 5;
			this.toolBarButton205.ToolTipText = "Delete Current Record (Ctrl+Delete)";
			// 
			// toolBarButton206
			// 
			this.toolBarButton206.ImageIndex = 6;
			this.toolBarButton206.ToolTipText = "Update (Ctrl+Enter)";
			// 
			// toolBarButton207
			// 
			this.toolBarButton207.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// toolBarButton208
			// 
			this.toolBarButton208.ImageIndex = 7;
			this.toolBarButton208.ToolTipText = "Sort";
			// 
			// toolBarButton209
			// 
			this.toolBarButton209.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
			// 
			// panelToolbar3
			// 
			this.panelToolbar3.Controls.AddRange(new System.Windows.Forms.Control[] {
																						this.toolBar3});
			this.panelToolbar3.Location = new System.Drawing.Point(441, 1);
			this.panelToolbar3.Name = "panelToolbar3";
			this.panelToolbar3.Size = new System.Drawing.Size(50, 23);
			this.panelToolbar3.TabIndex = 5;
			// 
			// toolBar3
			// 
			this.toolBar3.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolBar3.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						this.toolBarButton301,
																						this.toolBarButton302});
			this.toolBar3.Divider = false;
			this.toolBar3.DropDownArrows = true;
			this.toolBar3.ImageList = this.imageList1;
			this.toolBar3.Name = "toolBar3";
			this.toolBar3.ShowToolTips = true;
			this.toolBar3.Size = new System.Drawing.Size(50, 23);
			this.toolBar3.TabIndex = 0;
			this.toolBar3.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.toolBar3.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar3_ButtonClick);
			this.toolBar3.Wrappable = false;
			// 
			// toolBarButton301
			// 
			this.toolBarButton301.ImageIndex = 8;
			this.toolBarButton301.ToolTipText = "Execute Search";
			// 
			// toolBarButton302
			// 
			this.toolBarButton302.ImageIndex = 9;
			this.toolBarButton302.ToolTipText = "Clear Search Condition";
			// 
			// panelInfo
			// 
			this.panelInfo.BackColor = System.Drawing.SystemColors.Window;
			this.panelInfo.Controls.AddRange(new System.Windows.Forms.Control[] {
																					this.labelRowCount,
																					this.labelNaviSeparator,
																					this.textRowNumber});
			this.panelInfo.Location = new System.Drawing.Point(54, 4);
			this.panelInfo.Name = "panelInfo";
			this.panelInfo.Size = new System.Drawing.Size(100, 16);
			this.panelInfo.TabIndex = 1;
			// 
			// labelRowCount
			// 
			this.labelRowCount.BackColor = System.Drawing.SystemColors.Window;
			this.labelRowCount.Location = new System.Drawing.Point(60, 2);
			this.labelRowCount.Name = "labelRowCount";
			this.labelRowCount.Size = new System.Drawing.Size(40, 14);
			this.labelRowCount.TabIndex = 2;
			this.labelRowCount.Text = "0";
			this.labelRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelNaviSeparator
			// 
			this.labelNaviSeparator.BackColor = System.Drawing.SystemColors.Window;
			this.labelNaviSeparator.Location = new System.Drawing.Point(46, 2);
			this.labelNaviSeparator.Name = "labelNaviSeparator";
			this.labelNaviSeparator.Size = new System.Drawing.Size(10, 14);
			this.labelNaviSeparator.TabIndex = 1;
			this.labelNaviSeparator.Text = "/";
			this.labelNaviSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// AwDbNavigate
			// 
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.panelToolbar});
			this.Name = "AwDbNavigate";
			this.Size = new System.Drawing.Size(600, 24);
			this.EnabledChanged += new System.EventHandler(this.AwDbNavigate_EnabledChanged);
			this.Load += new System.EventHandler(this.AwDbNavigate_Load);
			this.Resize += new System.EventHandler(this.AwDbNavigate_Resize);
			this.panelToolbar.ResumeLayout(false);
			this.panelSearch.ResumeLayout(false);
			this.panelToolbar1.ResumeLayout(false);
			this.panelToolbar2.ResumeLayout(false);
			this.panelToolbar3.ResumeLayout(false);
			this.panelInfo.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				// Disposes the image list and tooltip registered in components.
				if (components != null) 
					components.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
