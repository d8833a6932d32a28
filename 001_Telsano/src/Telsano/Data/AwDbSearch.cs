/*
 * Provides a fixed-size row for entering one search condition. The left drop-down picks an item
 * registered with AddItem, the middle shows a text box or a bound combo box for the value, and the
 * right drop-down picks the comparison. Choosing an item runs setupControl, which switches the
 * value control, sets _useCombo and rebuilds the comparison list from that item's Like and range
 * flags. Filter turns the current choices into a column, operator and quoted value string, and
 * EntryError reports incomplete input. SettingText saves or restores the selected indexes and text
 * as one semicolon-separated string.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Data;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Telsano.Data
{
	/// <summary>
	/// DBデータ採索用ユーザコントロール
	/// </summary>
	public class AwDbSearch : System.Windows.Forms.UserControl
	{
		//	定数
		private const int ITEM_COUNT_MAX = 100;

		//	フィールド
		//	配列系フィールド
		private int		_itemCount = 0;
		/// <summary>
		/// Parallel arrays indexed by the item's position in comboItem. Each AddItem call fills
		/// slot _itemCount - 1, so a call beyond ITEM_COUNT_MAX slots throws
		/// IndexOutOfRangeException; the constructor's blank item already uses slot 0.
		/// </summary>
		private string[] _itemText = new string[ITEM_COUNT_MAX];
		private string[]	_targetCol = new string[ITEM_COUNT_MAX];
		private bool[] _useLike = new bool[ITEM_COUNT_MAX];
		private bool[] _useRange = new bool[ITEM_COUNT_MAX];
		private ImeMode[] _textImeMode = new ImeMode[ITEM_COUNT_MAX];
		/// <summary>
		/// A non-null data source makes the item use comboCondition instead of the text box.
		/// </summary>
		private DataView[] _comboDataSource = new DataView[ITEM_COUNT_MAX];
		private string[] _comboDisplayMember = new string[ITEM_COUNT_MAX];
		private string[] _comboValueMember = new string[ITEM_COUNT_MAX];
		private ComboBox comboType;
		private ComboBox comboItem;
		private TextBox textCondition;
		private ComboBox comboCondition;
		/// <summary>
		/// Set only by setupControl and read by getFilter and setSettingText, so it reflects the
		/// item that was last set up.
		/// </summary>
		private bool _useCombo;

		/// <summary>
		/// 必要なデザイナ変数です。
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// The blank item added here sits at index 0, so the first item a caller adds is at index
		/// 1, and an empty comboItem text means no condition.
		/// </summary>
		public AwDbSearch()
		{
			//	このメソッド呼び出しは、Windows.Forms フォーム デザイナで必要です。
			InitializeComponent();

			//	空白も選択できるようにnull値を挿入しておく。
			this.AddItem("", "", false, false, ImeMode.Disable);
		}

		#region	コンポーネント デザイナで生成されたコード 
		/// <summary> 
		/// デザイナ サポートに必要なメソッドです。 
		/// このメソッドの内容はコード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.comboType = new System.Windows.Forms.ComboBox();
			this.comboItem = new System.Windows.Forms.ComboBox();
			this.textCondition = new System.Windows.Forms.TextBox();
			this.comboCondition = new System.Windows.Forms.ComboBox();
			this.SuspendLayout();
			// 
			// comboType
			// 
			this.comboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboType.Location = new System.Drawing.Point(400, 2);
			this.comboType.MaxDropDownItems = 20;
			this.comboType.Name = "comboType";
			this.comboType.Size = new System.Drawing.Size(100, 20);
			this.comboType.TabIndex = 3;
			// 
			// comboItem
			// 
			this.comboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboItem.Location = new System.Drawing.Point(0, 2);
			this.comboItem.MaxDropDownItems = 20;
			this.comboItem.Name = "comboItem";
			this.comboItem.Size = new System.Drawing.Size(150, 20);
			this.comboItem.TabIndex = 0;
			this.comboItem.SelectedIndexChanged += new System.EventHandler(this.comboItem_SelectedIndexChanged);
			// 
			// textCondition
			// 
			this.textCondition.Location = new System.Drawing.Point(155, 2);
			this.textCondition.Name = "textCondition";
			this.textCondition.Size = new System.Drawing.Size(240, 19);
			this.textCondition.TabIndex = 1;
			this.textCondition.Text = "";
			// 
			// comboCondition
			// 
			this.comboCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboCondition.Location = new System.Drawing.Point(155, 2);
			this.comboCondition.MaxDropDownItems = 20;
			this.comboCondition.Name = "comboCondition";
			this.comboCondition.Size = new System.Drawing.Size(240, 20);
			this.comboCondition.TabIndex = 2;
			this.comboCondition.Visible = false;
			// 
			// AwDbSearch
			// 
			this.Controls.Add(this.comboType);
			this.Controls.Add(this.comboItem);
			this.Controls.Add(this.textCondition);
			this.Controls.Add(this.comboCondition);
			this.Name = "AwDbSearch";
			this.Size = new System.Drawing.Size(500, 24);
			this.Resize += new System.EventHandler(this.AwDbSearch_Resize);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary> 
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#region プロパティ
		/// <summary>
		/// エラー状態を事前に調べることができます。
		/// </summary>
		[Browsable(false)]
		public bool EntryError
		{
			get 
			{
				// True when an item is chosen but the comparison is blank or the entered item or
				// value is not an entry of its list.
				return this.getEntryError();
			}
		}

		/// <summary>
		/// 採索されたデータを採り出します。
		/// </summary>
		[Browsable(false)]
		public string Filter
		{
			get 
			{
				// Empty when no item is chosen, so callers can treat an empty string as no
				// condition.
				return this.getFilter();
			}
		}

		/// <summary>
		/// コントロールの状態をプロファイルファイルなどに保存できます。
		/// </summary>
		[Browsable(false)]
		public string SettingText
		{
			get
			{
				return this.getSettingText();
			}
			set
			{
				this.setSettingText(value);
			}
		}
		#endregion

		#region メソッド

		#region 公開メソッド
		/// <summary>
		/// コントロールで表示され使われる項目を新規追加します。
		/// </summary>
		/// <param name="itemText">表示される名称</param>
		/// <param name="targetCol">採索対象カラム名</param>
		/// <param name="useLike">ワイルドカードを使うかどうか[True：使う、False：使わない]</param>
		/// <param name="useRange">範囲指定を使うかどうか</param>
		/// <param name="textImeMode">テキストのIME値</param>
		public void AddItem(string itemText, string targetCol, bool useLike, bool useRange, ImeMode textImeMode)
		{
			// The count is raised first because setSettingArray writes to slot _itemCount - 1.
			_itemCount++;
			this.setSettingArray(itemText,targetCol,useLike,useRange, textImeMode, null, "", "");
			this.comboItem.Items.Add(this._itemText[_itemCount -1]);

		}

		/// <summary>
		/// コントロールで表示され使われる項目を新規追加します。
		/// </summary>
		/// <param name="itemText">表示される名称</param>
		/// <param name="targetCol">採索対象カラム名</param>
		/// <param name="useRange">範囲指定を使うかどうか</param>
		/// <param name="comboDataSource">コンボボックスデータ</param>
		/// <param name="comboDisplayMember">コンボボックスデータの表示カラム名</param>
		/// <param name="comboValueMember">コンボボックスデータの値カラム名</param>
		public void AddItem(string itemText, string targetCol, bool useRange, DataView comboDataSource, string comboDisplayMember, string comboValueMember)
		{
			_itemCount++;
			// Combo-backed items always get useLike false, so Include and Not Include are never
			// offered for them.
			this.setSettingArray(itemText, targetCol, false, useRange, ImeMode.Disable, comboDataSource, comboDisplayMember, comboValueMember);
			this.comboItem.Items.Add(this._itemText[_itemCount - 1]);

		}

		/// <summary>
		/// 表示されたすべてを「空白」にします。
		/// </summary>
		public void Clear()
		{
			// Only texts and visibility are reset; the comparison list and _useCombo stay as they
			// were until the next item is set up.
			this.comboItem.Text = "";
			this.textCondition.Text = "";
			this.textCondition.Visible = true;
			this.comboCondition.Text = "";
			this.comboCondition.Visible = false;
			this.comboType.Text = "";

		}
		#endregion

		#region プライベートメソッド
		/// <summary>
		/// 入力エラーの状態を取得する。
		/// </summary>
		/// <returns>True：入力エラーあり, False：入力エラーなし[正常]</returns>
		private bool getEntryError()
		{
			bool entryError = false;

			//	項目でブランク以外を選択している場合
			if(this.comboItem.Text != "")
			{
				//	項目コンボボックスで正しく選択されているかどうか
				if(this.comboItem.SelectedIndex == -1)
				{
					entryError = true;
				}

				//	条件コンボボックスが選択されている場合
				if(this.comboCondition.Visible == true)
				{
					//	条件コンボボックスでブランクの項目を選択している場合
					if(this.comboCondition.Text == "" && this.comboCondition.SelectedIndex != -1)
					{
						//	入力エラーをオフにしておく[上の項目より優先しない]
						entryError = false;
					}
					//	正しく選択されているかどうか
					else if(this.comboCondition.SelectedIndex == -1)
					{
						// A blank but selected value entry clears the flag set above for the item,
						// and a value with no selection sets it. The comparison check below runs
						// after both and can set the flag again.
						entryError = true;
					}
				}

				//	区分付録が空白の場合
				if(this.comboType.Text == "")
				{
					// Once an item is chosen, a blank comparison always counts as an error.
					entryError = true;
				}

			}
			return entryError;

		}

		/// <summary>
		/// Searchメソッドで使われる条件設定文を取得する
		/// </summary>
		/// <returns></returns>
		private string getFilter()
		{
			//	戻り値
			string ret = "";
			string like = "";

			// itemNo indexes the parallel arrays in comboItem's order, including the blank item at
			// 0.
			int itemNo = 0;
			string conditionText = "";

			//	条件未入力の場合は、なにもしない
			itemNo = this.comboItem.SelectedIndex;

			if(this.comboItem.Text != "")
			{
				//	採索条件コマンドの「区分」の値ごとのときの分岐
				switch (this.comboType.Text)
				{
					// These texts must match the entries added in setupControl. A blank comparison
					// matches no case, so conditionText and like stay empty and the column and
					// quoted value are joined with no operator.
					case "Match":
						conditionText = " = ";
						like = "";
						break;
					case "Not Match":
						conditionText = " <> ";
						like = "";
						break;
					case "Include":
						conditionText = " Like ";
						like = "*";
						break;
					case "Not Include":
						conditionText = " Not Like ";
						like = "*";
						break;
					case "More":
						conditionText = " >= ";
						like = "";
						break;
					case "Less":
						conditionText = " <= ";
						like = "";
						break;
				}

				//	使用するデータの種類に合わせて抽出条件設定ステートメントを作成する。
				if(this._useCombo == true)
				{
					// Both member names must be set for the bound value to be used; otherwise a
					// message is shown and the filter is empty.
					if(this._comboValueMember[itemNo] != "" && this._comboDisplayMember[itemNo] != "")
					{
						// The combo value is put in quotes with single quotes doubled, so text codes
						// stay a literal; numeric columns convert the quoted value.
						ret = this._targetCol[itemNo] + conditionText + "'" + Convert.ToString(this.comboCondition.SelectedValue).Replace("'", "''") + "'";
					}
					else
					{
						// エラーメッセージ
						String Msg;
						Msg = "A value of the property is not right.";
						MessageBox.Show(Msg, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information);
						ret = "";
					}
				}
				else
				{
					// Single quotes are doubled so typed text stays inside the quoted literal.
					// Example: O'Brien becomes 'O''Brien'. In a Like, brackets and the wildcards * and %
					// are put in brackets, so that they match as typed: a*b becomes a[*]b.
					string text = textCondition.Text.Replace("'", "''");
					if (like != "") text = Regex.Replace(text, @"[\[\]*%]", "[$0]");
					// Example: column NAME with Include and typed a*b gives NAME Like '*a[*]b*',
					// and with Match and 12 it gives NAME = '12'.
					ret = this._targetCol[itemNo] + conditionText + "'" + like + text + like + "'";
				}
			}
			else
			{
				ret = "";
			}

			return ret;
		}

		/// <summary>
		/// プロファイルファイルなどに保存できる形式の文字列を取得する。
		/// </summary>
		/// <returns></returns>
		private string getSettingText()
		{
			//	戻り値
			string ret = this.comboItem.SelectedIndex.ToString() + ";";
			// Semicolons in the text become spaces, so the string always splits into four fields:
			// item index, text, value index and comparison index. Example: item 2, text a;b, no
			// value selection and comparison 1 give 2;a b;-1;1.
			ret = ret + this.textCondition.Text.Replace(";", " ")  + ";";
			ret = ret + this.comboCondition.SelectedIndex.ToString() + ";";
			ret = ret + this.comboType.SelectedIndex.ToString();

			return ret;
		}

		/// <summary>
		/// プロファイルファイルなどに保存された形式の文字列で状態を変更する。
		/// </summary>
		/// <param name="settingText"></param>
		private void setSettingText(string settingText)
		{
			// An empty string resets the display instead of restoring anything.
			if(settingText == "")
			{
				this.Clear();
				return;
			}
			
			//	コントロール状態保存用文字列を分解格納する配列
			string[] splitStr = settingText.Split(';');

			try
			{
				//	捜査項目に関して処理
				this.comboItem.SelectedIndex = int.Parse(splitStr[0]);
				// setupControl runs right after the item index is set, so the value control and
				// comparison list exist before their indexes are restored; the explicit call also
				// covers the case where the same index is assigned again. Because it clears the
				// text, the text is restored after it.
				this.setupControl();

				//	ターゲットデータ抽出条件に関して処理
				if(this._useCombo == false)
				{
					// Only the field that matches the item's kind is restored, and the other saved
					// field is ignored.
					this.textCondition.Text = splitStr[1];
				}
				else
				{
					this.comboCondition.SelectedIndex = int.Parse(splitStr[2]);
				}

				//	区分条件に関して処理
				this.comboType.SelectedIndex = int.Parse(splitStr[3]);
			}
			catch
			{
				// A bad number or too few fields stops restoring at that point and leaves whatever
				// was already set.
				return;
			}
		}

		/// <summary>
		/// 捜査使用を選択に応じてコントロール表示控制を行う。
		/// </summary>
		private void setupControl()
		{
			//	捜査項目の選択状況によって捜査項目用コントロール表示を切り替える
			int itemNo = this.comboItem.SelectedIndex;
			if(this.comboItem.Text == "")
			{
				this.textCondition.Text = "";
				this.textCondition.Visible = true;
				this.comboCondition.Text = "";
				this.comboCondition.Visible = false;
				this.comboType.Text = "";
				this.comboType.Items.Clear();
				return;
			}
			else if(itemNo == -1)
			{
				// A non-blank item text with no selected index leaves the controls unchanged.
				return;
			}

			//	コンボボックスデータソースのインスタンスが取得できたかどうか
			if(this._comboDataSource[itemNo] != null)
			{
				//	コンボボックスの設定へ移行
				this._useCombo = true;
			}
			else
			{
				//	テキストボックスの設定へ移行
				this._useCombo = false;
			}

			//	コンボボックスのとき
			if(this._useCombo == true)
			{
				//	コンボボックス採索条件を表示
				this.comboCondition.Visible = true;
				// BeginUpdate and EndUpdate bracket the rebinding of DataSource, DisplayMember and
				// ValueMember.
				this.comboCondition.BeginUpdate();

				//	テキストボックス採索条件を非表示
				this.textCondition.Visible = false;
				this.textCondition.Text = "";

				//	コンボボックス採索条件のコンボ設定を実行
				this.comboCondition.DataSource = this._comboDataSource[itemNo];
				this.comboCondition.DisplayMember = this._comboDisplayMember[itemNo];
				this.comboCondition.ValueMember = this._comboValueMember[itemNo];
				this.comboCondition.EndUpdate();
			}
			//	テキストボックスのとき
			else
			{
				//	コンボボックス採索条件を非表示
				this.comboCondition.Visible = false;
				this.comboCondition.Text = "";

				//	テキストボックス採索条件を表示
				this.textCondition.Visible = true;
				this.textCondition.Text = "";
				// The text box takes the IME mode registered for this item.
				this.textCondition.ImeMode = this._textImeMode[itemNo];
			}

			//	区分条件を一度空にして
			this.comboType.Items.Clear();
			this.comboType.Text = "";

			//	区分条件が選べるものだけに更新(ComboBoxのNavigation用nullと一致、全件と一致は必ず入れておく)
			this.comboType.Items.Add("");
			// Blank, Match and Not Match are always offered. The blank entry lets the comparison
			// stay empty, which getEntryError then reports.
			this.comboType.Items.Add("Match");
			this.comboType.Items.Add("Not Match");
			if(this._useLike[itemNo] == true)
			{
				//	一致を使うかどうか
				this.comboType.Items.Add("Include");
				this.comboType.Items.Add("Not Include");
			}
			if(this._useRange[itemNo] == true)
			{
				//	範囲指定を使うかどうか
				this.comboType.Items.Add("More");
				this.comboType.Items.Add("Less");
			}
		}

		/// <summary>
		/// 各設定配列変数に指定された値を設定する
		/// </summary>
		/// <param name="itemText"></param>
		/// <param name="targetCol"></param>
		/// <param name="useLike"></param>
		/// <param name="useRange"></param>
		/// <param name="textImeMode"></param>
		/// <param name="comboDataSource"></param>
		/// <param name="comboDisplayMember"></param>
		/// <param name="comboValueMember"></param>
		private void setSettingArray(string itemText, string targetCol, bool useLike, bool useRange, ImeMode textImeMode, DataView comboDataSource, string comboDisplayMember, string comboValueMember)
		{
			// Writes to the last slot counted by _itemCount, so callers must raise the count
			// first.
			int itemMax = this._itemCount - 1;

			this._itemText[itemMax] = itemText;
			this._targetCol[itemMax] = targetCol;
			this._useLike[itemMax] = useLike;
			this._useRange[itemMax]= useRange;
			this._textImeMode[itemMax] = textImeMode;
			this._comboDataSource[itemMax] = comboDataSource;
			this._comboDisplayMember[itemMax] = comboDisplayMember;
			this._comboValueMember[itemMax] = comboValueMember;
		}
		#endregion

		#endregion

		#region イベント処理

		/// <summary>
		/// AwDbSearch コンポーネント リサイズ処理
		/// サイズを変更不可にするための処理
		/// </summary>
		private void AwDbSearch_Resize(object sender, System.EventArgs e)
		{
			// Any resize snaps the control back to 500 by 24, which matches the child controls'
			// fixed positions.
			this.Size = new System.Drawing.Size(500, 24);
		}

		/// <summary>
		/// 捜査使用を選択時の処理
		/// </summary>
		private void comboItem_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			this.setupControl();
		}
		#endregion

	}
}
