/*
 * Builds a one-line search condition control. A host registers searchable fields with AddItem, the
 * user picks a field in comboItem, enters a value in a text box or in a bound drop-down, and picks
 * a comparison in comboType. Per-field settings sit in parallel arrays indexed the same as
 * comboItem.Items, and slot 0 is the blank entry added by the constructor. Changing the field runs
 * setupControl, which swaps the value input, fills comboType with the comparisons that field
 * allows and sets _useCombo. Filter, EntryError and SettingText then read that shared state:
 * Filter yields a DataColumn expression string, and SettingText saves and restores the choices as
 * a four-part semicolon-separated string.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using System.Text.RegularExpressions;

namespace Telsano.Data
{
	/// <summary>
	/// AwDbSearch の概要の説明です。
	/// </summary>
	public class AwDbSearch : System.Windows.Forms.UserControl
	{
		#region property(memberVariable) 定義

		/// <summary>
		/// Parallel per-field settings: slot i belongs to the entry at index i of comboItem.Items,
		/// because AddItem fills both in the same order. The arrays hold ITEM_COUNT_MAX slots, and
		/// that count includes the blank entry.
		/// </summary>
		private string[] _itemText = new string[ITEM_COUNT_MAX];
		private string[] _targetCol = new string[ITEM_COUNT_MAX];
		private bool[] _useLike = new bool[ITEM_COUNT_MAX];
		private bool[] _useRange = new bool[ITEM_COUNT_MAX];
		private ImeMode[] _textImeMode = new ImeMode[ITEM_COUNT_MAX];
		private DataView[] _comboDataSource = new DataView[ITEM_COUNT_MAX];
		private string[] _comboDisplayMember = new string[ITEM_COUNT_MAX];
		private string[] _comboValueMember = new string[ITEM_COUNT_MAX];

		/// <summary>
		/// Number of slots filled; AddItem raises it first, so the new field's slot is _itemCount -
		/// 1.
		/// </summary>
		private int _itemCount;
		/// <summary>
		/// True when the selected field has a combo data source; setupControl sets it, and
		/// getFilter and setSettingText read it to decide which value input counts.
		/// </summary>
		private bool _useCombo;

		private System.Windows.Forms.ComboBox comboType;
		private System.Windows.Forms.ComboBox comboItem;
		private System.Windows.Forms.TextBox textCondition;
		private System.Windows.Forms.ComboBox comboCondition;
		private System.ComponentModel.IContainer components;

		#endregion

		#region 定数定義

		private const int ITEM_COUNT_MAX = 100;

		#endregion

		#region インスタンス作成、破棄

		/// <summary>
		/// AwDbSearch
		/// </summary>
		public AwDbSearch()
		{
			// この呼び出しは、Windows.Forms フォーム デザイナで必要です。
			InitializeComponent();

			// Slot 0 is a blank entry with no column, so the user can choose no condition;
			// selecting it leaves comboItem.Text empty, which getFilter turns into an empty filter
			// and setupControl into a reset.
			this.AddItem("" , "" , false , false , ImeMode.Off);
		}

		#endregion

		#region プロパティ（外部から Read）

		/// <summary>入力エラーがあるかを示す値を取得します。</summary>
		[System.ComponentModel.Browsable(false)]
		public bool EntryError
		{
			get
			{return this.getEntryError();}
		}

		/// <summary>フィルタの文字列を取得します。</summary>
		[System.ComponentModel.Browsable(false)]
		public string Filter
		{
			get
			{return this.getFilter();}
		}

		/// <summary>現在の設定の文字列を取得または設定します。</summary>
		/// <remarks>
		/// データ保存用です。
		/// 取得すると、コントロールに設定されている各項目の Text プロパティの
		/// セミコロン(";")を半角スペース(" ")に変換したものを
		/// セミコロン(";")で連結して返します。
		/// 空白は"" になります。
		/// 設定する文字列は取得したものの形式にしてください。
		/// </remarks>
		[System.ComponentModel.Browsable(false)]
		public string SettingText
		{
			get
			{return this.getSettingText();}
			set
			{
				this.setSettingText(value);
			}
		}

		#endregion

		/// <summary>条件項目を追加します。</summary>
		/// <param name="itemText">条件項目 Combo の表示名。</param>
		/// <param name="targetCol">対象となるフィールドの名称。</param>
		/// <param name="useLike">Like を使用する場合は True。</param>
		/// <param name="useRange">範囲指定を行う場合は True。</param>
		/// <param name="textImeMode">条件入力 TextBox にセットするImeMode。</param>
		public void AddItem(string itemText , string targetCol , bool useLike , bool useRange , ImeMode textImeMode)
		{
			// Counted before setSettingArray, which writes to slot _itemCount - 1; for example,
			// the first AddItem after the constructor lands in slot 1.
			_itemCount++;
			this.setSettingArray(itemText , targetCol , useLike , useRange , textImeMode
				, null , "" , "");
			comboItem.Items.Add(_itemText[_itemCount - 1]);
		}

		/// <summary>条件項目を追加します。</summary>
		/// <param name="itemText">条件項目 Combo の表示名。</param>
		/// <param name="targetCol">対象となるフィールドの名称。</param>
		/// <param name="useRange">範囲指定を行う場合は True。</param>
		/// <param name="comboDataSource">条件入力 Combo にセットする ComboDataSource。</param>
		/// <param name="comboDisplayMember">条件入力 Combo にセットする ComboDisplayMember。</param>
		/// <param name="comboValueMember">条件入力 Combo にセットする ComboValueMember。</param>
		public void AddItem(string itemText , string targetCol , bool useRange , DataView comboDataSource , string comboDisplayMember , string comboValueMember)
		{
			// useLike is passed as false, so a combo-backed field offers only Match and Not Match,
			// plus More and Less when useRange is set.
			_itemCount++;
			this.setSettingArray(itemText , targetCol , false , useRange , System.Windows.Forms.ImeMode.Off
				, comboDataSource , comboDisplayMember , comboValueMember);
			comboItem.Items.Add(_itemText[_itemCount - 1]);
		}

		/// <summary>Clear</summary>
		public void Clear()
		{
			// Resets only the current choices; the registered fields and the current comparison
			// list stay in place.
			comboItem.Text = "";
			textCondition.Text = "";
			textCondition.Visible = true;
			comboCondition.Text = "";
			comboCondition.Visible = false;
			comboType.Text = "";
		}

		/// <summary>入力エラーがあるかを示す値を返す。</summary>
		private bool getEntryError()
		{
			// An error needs a field to be chosen; with a blank field the result is false whatever
			// else is entered.
			bool retEntryError = false;

			if(comboItem.Text != ""){
				if(comboItem.SelectedIndex == -1){
					retEntryError = true;
				}
				if(comboCondition.Visible){
					if(comboCondition.Text == "" && comboCondition.SelectedIndex != -1){
						// The blank item of the list (no item) is a value; with nothing picked the
						// filter would have none, so that is an error below.
						retEntryError = false;
					}else if(comboCondition.SelectedIndex == -1){
						retEntryError = true;
					}
				}
				// The blank first entry of comboType also has empty text, so choosing it counts as
				// no comparison.
				if(comboType.Text == ""){
					retEntryError = true;
				}
			}

			return retEntryError;
		}

		/// <summary>フィルタの文字列を取得する。</summary>
		private string getFilter()
		{
			string retFilter = "";
			string targetText = "";
			string operatorText = "";
			string errorText;

			int itemIndex = 0 ;
			
			itemIndex = comboItem.SelectedIndex ;

			if(comboItem.Text != ""){

				// Maps the comparison to an operator; Include and Not Include wrap the value in *
				// so it matches anywhere, and with no comparison chosen both strings stay empty.
				switch(comboType.Text){
					case "Match":
						operatorText = " = ";
						targetText = "";
						break;
					case "Not Match":
						operatorText = " <> ";
						targetText = "";
						break;
					case "Include":
						operatorText = " Like ";
						targetText = "*";
						break;
					case "Not Include":
						operatorText = " Not Like ";
						targetText = "*";
						break;
					case "More":
						operatorText = " >= ";
						targetText = "";
						break;
					case "Less":
						operatorText = " <= ";
						targetText = "";
						break;
				}

				// Combo values are put in quotes with single quotes doubled, so text codes stay a
				// literal.
				if(_useCombo){
					// Both member names must be set; otherwise a message box is shown and the
					// filter is empty, so reading Filter can open a dialog.
					if((_comboValueMember[itemIndex] != "") 
						&& (_comboDisplayMember[itemIndex] != "")){
						retFilter = _targetCol[itemIndex] + operatorText 
							+ "'" + Convert.ToString(comboCondition.SelectedValue).Replace("'", "''") + "'";
					}else{
						errorText = "A value of the property is not right.";
						MessageBox.Show(errorText , "Confirmation" , 
							MessageBoxButtons.OK , MessageBoxIcon.Information);
						retFilter = "";
					}
				}else{
					// Quotes are doubled so the text stays one literal: O'Neil becomes 'O''Neil'. In a
					// Like, brackets and the wildcards * and % are put in brackets, so that they match as
					// typed: a*b becomes a[*]b.
					string text = textCondition.Text.Replace("'" , "''");
					if(targetText != "") text = Regex.Replace(text, @"[\[\]*%]", "[$0]");
					// Example: column NAME, Include and text a*b'c give NAME Like '*a[*]b''c*';
					// Match with abc gives NAME = 'abc'. More and Less also compare against a
					// quoted string.
					retFilter = _targetCol[itemIndex] + operatorText 
						+ "'" + targetText + text + targetText + "'";
				}
			}else{
				retFilter = "";
			}

			return retFilter;
		}

		/// <summary>現在の設定の文字列を取得する。</summary>
		private string getSettingText()
		{
			string retSettingText;

			// The saved form is item index;text;combo index;type index. For example, field 2, text
			// a;b, no combo choice and Match give 2;a b;-1;1, because semicolons in the text
			// become spaces so that Split yields four parts.
			int itemIndex = comboItem.SelectedIndex;
			retSettingText = itemIndex.ToString() + ";";
			retSettingText += textCondition.Text.Replace(";" , " ") + ";";
			retSettingText += comboCondition.SelectedIndex.ToString() + ";";
			// The index follows comboType's list, whose order depends on the field: More is 3
			// without the Include options and 5 with them.
			retSettingText += comboType.SelectedIndex.ToString();

			return retSettingText;
		}

		/// <summary>文字列の設定を行う。</summary>
		/// <param name="settingText">
		/// データ保存用です。
		/// 取得すると、コントロールに設定されている各項目の Text プロパティの
		/// セミコロン(";")を半角スペース(" ")に変換したものを
		/// セミコロン(";")で連結して返します。
		/// 空白は"" になります。
		/// 設定する文字列は取得したものの形式にしてください。
		/// </param>
		private void setSettingText(string settingText)
		{
			if(settingText == ""){
				this.Clear();
				return;
			}

			string[] elements = settingText.Split(new char[1]{';'});
			// Any parse or range failure ends the restore at that step, leaving the earlier steps
			// applied and raising no exception.
			try{
				// Selecting the field raises SelectedIndexChanged only when the index changes, so
				// setupControl is also called directly. It must run before the value and
				// comparison are restored, because it empties the text box and rebuilds comboType.
				comboItem.SelectedIndex = int.Parse(elements[0]);
				setupControl();
				if(!_useCombo){
					textCondition.Text = elements[1];
				}else{
					comboCondition.SelectedIndex = int.Parse(elements[2]);
				}
				comboType.SelectedIndex = int.Parse(elements[3]);
			}catch{}
		}

		/// <summary>現在の設定をコントロールに反映する。</summary>
		private void setupControl()
		{
			int itemIndex = comboItem.SelectedIndex;

			// A blank field resets every input and empties comboType, so no comparison can be
			// chosen until a field is picked.
			if(comboItem.Text == ""){
				textCondition.Text = "";
				textCondition.Visible = true;
				comboCondition.Text = "";
				comboCondition.Visible = false;
				comboType.Text = "";
				comboType.Items.Clear();
				return;
			}else if(itemIndex == -1){
				return;
			}

			// Only the AddItem overload that takes a DataView gives a field a data source.
			if(_comboDataSource[itemIndex] != null){
				_useCombo = true;
			}else{
				_useCombo = false;
			}

			if(_useCombo){
				comboCondition.Visible = true;
				// BeginUpdate and EndUpdate hold off redrawing while DataSource, DisplayMember and
				// ValueMember are set one after another.
				comboCondition.BeginUpdate();
				textCondition.Visible = false;
				textCondition.Text = "";

				comboCondition.DataSource = _comboDataSource[itemIndex];
				comboCondition.DisplayMember = _comboDisplayMember[itemIndex];
				comboCondition.ValueMember = _comboValueMember[itemIndex];

				comboCondition.EndUpdate();
			}else{
				comboCondition.Visible = false;
				comboCondition.Text= "";
				textCondition.Visible = true;
				textCondition.Text = "";
				textCondition.ImeMode = _textImeMode[itemIndex];
			}


			// The list is rebuilt on each change so it matches the field: the blank entry, Match
			// and Not Match always, then Include and Not Include when useLike is set, then More
			// and Less when useRange is set.
			comboType.Items.Clear();

			comboType.Text = "";
			comboType.Items.Add("");
			comboType.Items.Add("Match");
			comboType.Items.Add("Not Match");

			if(_useLike[itemIndex]){
				comboType.Items.Add("Include");
				comboType.Items.Add("Not Include");
			}

			if(_useRange[itemIndex]){
				comboType.Items.Add("More");
				comboType.Items.Add("Less");
			}
		}

		/// <summary>配列に各値をセットする。</summary>
		private void setSettingArray(string itemText , string targetCol , bool useLike , bool useRange , ImeMode textImeMode
			, DataView comboDataSource , string comboDisplayMember , string comboValueMember)
		{
			// Every array is written at the same slot, so the arrays stay aligned with
			// comboItem.Items.
			int itemIndex = _itemCount - 1;
			_itemText[itemIndex] = itemText;
			_targetCol[itemIndex] = targetCol;
			_useLike[itemIndex] = useLike;
			_useRange[itemIndex] = useRange;
			_textImeMode[itemIndex] = textImeMode;
			_comboDataSource[itemIndex] = comboDataSource;
			_comboDisplayMember[itemIndex] = comboDisplayMember;
			_comboValueMember[itemIndex] = comboValueMember;
		}


		#region UserControl Event

		private void AwDbSearch_Resize(object sender, System.EventArgs e)
		{
			// Forces a fixed 500 by 24 size on any resize, matching the child layout set in
			// InitializeComponent.
			this.Size = new Size(500 , 24);
		}

		/// <summary>条件項目Combo の値が変更したとき</summary>
		private void comboItem_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Each field change rebuilds the inputs and clears the entered value.
			setupControl();
		}

		#endregion

		#region コンポーネント デザイナで生成されたコード 
		/// <summary> 
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
		/// コード エディタで変更しないでください。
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
			this.comboType.Size = new System.Drawing.Size(ITEM_COUNT_MAX, 20);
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
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.Controls.Add(this.comboType);
			this.Controls.Add(this.comboItem);
			this.Controls.Add(this.textCondition);
			this.Controls.Add(this.comboCondition);
			this.Name = "AwDbSearch";
			this.Size = new System.Drawing.Size(500, 24);
			this.Resize += new System.EventHandler(this.AwDbSearch_Resize);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary> 
		/// 使用中のリソースをすべてクリーンアップします。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if(disposing)
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
	}
}
