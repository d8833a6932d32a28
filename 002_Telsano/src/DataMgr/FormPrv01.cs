/*
 * Loads every person row together with item names looked up from a second table, adds computed
 * columns, applies the caller's filter and a name sort, and draws the resulting view as a paged
 * record list inside a print preview control. On Load the form restores its window placement,
 * calls loadData, then builds _printSupport over _dv with _pageRowMax rows per page and hands its
 * page count to the preview. The preview's page-changed handler calls drawDocument, which asks
 * _printSupport for the current page's row count and first row index and reads those rows from
 * _dv. The toolbar buttons change the view's filter and then rebuild the paging the same way.
 * Closing saves the window placement.
 */
#region Using directives

using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using Telsano;
using Telsano.Data;
using Telsano.PrintPreview;
using Telsano.Utility;

#endregion

namespace DataMgr
{
    /// <summary>
    /// レポートのプレビューダイアログ01
    /// psntblのデータを凡例印刷
    /// </summary>
    public partial class FormPrv01 : Form
    {
        #region Fields

        /// <summary>
        /// テーブル操作クラス
        /// </summary>
        private AwDbExData _dbExData = null;

        /// <summary>
        /// ビュー
        /// </summary>
        private DataView _dv = null;

        /// <summary>
        /// １ページの印刷行数
        /// </summary>
        private int _pageRowMax = 5;

        /// <summary>
        /// フィルター
        /// </summary>
        private string _filter = "";

        /// <summary>
        /// 印刷サポート
        /// </summary>
        private AwDbPrintSupport _printSupport = null;

        #endregion

        #region Construction / Destruction

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public FormPrv01(string filterText)
        {
            InitializeComponent();

            // The text is kept here and only applied in loadData during Load, as a DataView
            // RowFilter expression, so it must follow that syntax; an empty string shows every
            // row.
            _filter = filterText;
        }

        #endregion

        #region Methods

        /// <summary>
        /// データ取得
        /// </summary>
        /// <returns></returns>
        private bool loadData()
        {
            // テーブル定義
            _dbExData = new AwDbExData(AppCommon.SrcFileName, "psntbl");

            // SQL文の作成
            string sql = "SELECT *, ";
            // Each subquery looks up one display value: itm_id1 picks the lookup group and itm_id2
            // matches the code stored on the person row. No match yields NULL, which ISNULL in the
            // filter column below turns into empty text.
            sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, ";
            sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, ";
            sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, ";
            sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, ";
            sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, ";
            sql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, ";
            // Every earlier fragment ends with a comma and a space, while this last one ends with
            // only a space, so the joined string reads "... AS x_psn_editor FROM psntbl"; a
            // trailing comma here would break the FROM clause.
            sql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor ";
            sql += "FROM psntbl";

            // データ展開
            if (! _dbExData.Fill(sql))
            {
                // A failed Fill leaves _dv null; the load handler then closes the form.
                return false;
            }

            // 式列（個人ＩＤ）の追加
            System.Data.DataColumn column_id = new System.Data.DataColumn();
            // Expression columns are computed by the DataTable from other columns in the same row,
            // so they can only be added after Fill has created the source columns.
            column_id.ColumnName = "x_psn_id";
            column_id.DataType = typeof(string);
            // For example, psn_id1 "A" and psn_id2 "7" give "A-7". Unlike the address and filter
            // columns, this expression has no ISNULL.
            string expression_id = "psn_id1 + '-' + psn_id2";
            column_id.Expression = expression_id;
            // x_psn_id must be added before x_psn_filter, because the filter expression refers to
            // it and an expression naming a missing column is rejected.
            _dbExData.View.Table.Columns.Add(column_id);

            // 式列（住所）の追加
            System.Data.DataColumn column_address = new System.Data.DataColumn();
            column_address.ColumnName = "x_psn_address";
            column_address.DataType = typeof(string);
            // ISNULL lets a missing part contribute empty text, so address1 "1 Main St" with a
            // null address2 gives "1 Main St".
            string expression_address = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')";
            column_address.Expression = expression_address;
            _dbExData.View.Table.Columns.Add(column_address);

            // 式列（フィルター）の追加
            System.Data.DataColumn column_filter = new System.Data.DataColumn();
            column_filter.ColumnName = "x_psn_filter";
            column_filter.DataType = typeof(string);
            // Joins every searchable field into one space-separated string, so a single RowFilter
            // condition on x_psn_filter can match text from any of them. Each part is wrapped in
            // ISNULL so that a null field contributes empty text.
            string expression_filter = "ISNULL(x_psn_id, '')";
            expression_filter += " + ' ' + ISNULL(psn_name1, '')";
            expression_filter += " + ' ' + ISNULL(psn_name2, '')";
            expression_filter += " + ' ' + ISNULL(psn_zip, '')";
            expression_filter += " + ' ' + ISNULL(psn_address1, '')";
            expression_filter += " + ' ' + ISNULL(psn_address2, '')";
            expression_filter += " + ' ' + ISNULL(psn_phone1, '')";
            expression_filter += " + ' ' + ISNULL(psn_phone2, '')";
            expression_filter += " + ' ' + ISNULL(psn_phone3, '')";
            expression_filter += " + ' ' + ISNULL(psn_mail1, '')";
            expression_filter += " + ' ' + ISNULL(psn_mail2, '')";
            expression_filter += " + ' ' + ISNULL(psn_website, '')";
            expression_filter += " + ' ' + ISNULL(x_psn_itm1, '')";
            expression_filter += " + ' ' + ISNULL(x_psn_itm2, '')";
            expression_filter += " + ' ' + ISNULL(x_psn_itm3, '')";
            expression_filter += " + ' ' + ISNULL(psn_other, '')";
            expression_filter += " + ' ' + ISNULL(x_psn_editor, '')";
            column_filter.Expression = expression_filter;
            _dbExData.View.Table.Columns.Add(column_filter);

            // ビュー
            _dv = _dbExData.View;
            // The filter is set only after all three computed columns exist, so a filter that
            // names one of them, such as x_psn_filter, can be evaluated.
            _dv.RowFilter = _filter;
            string viewSortString = "psn_name1";
            viewSortString += ", x_psn_id";
            // Rows with the same name1 are ordered by x_psn_id, so the order of records across
            // pages follows from the data alone.
            _dv.Sort = viewSortString;

            return true;
        }

        /// <summary>
        /// 印刷描画処理
        /// </summary>
        /// <param name="e">印刷描画のイベント</param>
        private void drawDocument(AwGraphicsEventArgs e)
        {
            // 描画設定
            SolidBrush brush = new SolidBrush(Color.Black);
            // Coordinates throughout are millimetres on an A4 portrait page, 210 wide and 297
            // tall, as the margin arithmetic (15 and 210 - 15) and the original comments show.
            Pen penDark = new Pen(Color.Black, 0.1F);
            Pen pen = new Pen(Color.Black, 0.2F);
            Pen penLight = new Pen(Color.Black, 0.3F);

            // 書式設定
            StringFormat textFormatLeft = new StringFormat();
            StringFormat textFormatCenter = new StringFormat();
            StringFormat textFormatRight = new StringFormat();
            StringFormat textFormat = new StringFormat();
            // 改行文がない場合の折り返し
            textFormatLeft.Alignment = StringAlignment.Near;
            textFormatCenter.Alignment = StringAlignment.Center;
            textFormatRight.Alignment = StringAlignment.Far;
            textFormatLeft.FormatFlags = StringFormatFlags.NoWrap;
            textFormatCenter.FormatFlags = StringFormatFlags.NoWrap;
            textFormatRight.FormatFlags = StringFormatFlags.NoWrap;
            // 改行文がある場合の折り返し
            textFormat.FormatFlags =  StringFormatFlags.LineLimit;

            // 印刷可能領域
            float pageHight = 297F;     // Ａ４縦の長辺
            float docTop = 27F;         // ヘッダー部分 12 + 15 = 27
            float docBottom = 21F;      // フッター部分 6 +15 = 21
            // 297 - 27 - 21 = 249 mm is left for records between the header and the footer.
            float docHeight = pageHight - docTop - docBottom;

            // 各行位置の計算（上から順番）
            float rowSpan = docHeight / _pageRowMax;
            // The array has _pageRowMax + 1 slots and slot 0 is never set, so the record number i
            // on the page indexes it directly. With 5 rows per page, rowSpan = 249 / 5 = 49.8, so
            // rowTop[1] = 27 and rowTop[5] = 226.2. The last box then ends at 226.2 + 2 + 45 =
            // 273.2, above the footer rule at 278.
            float[] rowTop = new float[_pageRowMax + 1];
            for (int i = 1; i <= _pageRowMax; i++)
            {
                rowTop[i] = docTop + rowSpan * (i - 1);
            }

            // タイトルの印刷 - Arial Black 12，中央寄せ
            string txt1 = "";
            txt1 = "Personal Data List";
            e.Graphics.DrawString(txt1, new Font("Arial Black", 12), brush, new RectangleF(15F, 15F, 180F, 5F), textFormatCenter);

            // 印刷日時の印刷 - Arial 7，右寄せ
            txt1 = "Printed Date " + System.DateTime.Now.ToString("g");
            // Uses the same rectangle as the title but aligned right, so the date sits at the
            // right end of the title line.
            e.Graphics.DrawString(txt1, new Font("Arial", 7), brush, new RectangleF(15F, 15F, 180F, 5F), textFormatRight);

            // 社名位置の罫線の印刷 - 左右に 15 の余白を確保
            e.Graphics.DrawLine(pen, 15, 15 + 9, 210 - 15, 15 + 9);

            // ページ行数
            int rowCount = _printSupport.GetPageRowCount(awPrintPreview1.PageNumber);
            // ページ先頭行の行インデックス
            int rowIndex = _printSupport.GetPageFirstRowIndex(awPrintPreview1.PageNumber);

            // 本体（繰り返し）
            for (int i = 1; i <= rowCount; i++)
            {
                // 全体の罫線の印刷
                e.Graphics.DrawRectangle(penDark, 15 + 2.5F, rowTop[i] + 2, 175, 45);
                // ２．５mmの余白を含む行間
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 5, 192.5F, rowTop[i] + 2 + 5);
                // Horizontal rules are 5 mm apart inside each 45 mm box, giving nine 5 mm cells
                // down each half.
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 10, 192.5F, rowTop[i] + 2 + 10);
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 15, 192.5F, rowTop[i] + 2 + 15);
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 20, 192.5F, rowTop[i] + 2 + 20);
                // The rule at +25 is drawn only on the right half, so on the left the cell from
                // +20 to +30 stays merged for the two address lines.
                e.Graphics.DrawLine(penDark, 15 + 2.5F + 87.5F, rowTop[i] + 2 + 25, 192.5F, rowTop[i] + 2 + 25);
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 30, 192.5F, rowTop[i] + 2 + 30);
                // The rules at +35 and +40 cover only the left half, so on the right the cell from
                // +30 to +45 stays merged for the multi-line Others text.
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 35, 192.5F - 87.5F, rowTop[i] + 2 + 35);
                e.Graphics.DrawLine(penDark, 15 + 2.5F, rowTop[i] + 2 + 40, 192.5F - 87.5F, rowTop[i] + 2 + 40);
                // ２．５mmの余白＋２０mmの見出しを含む列
                e.Graphics.DrawLine(penDark, 15 + 2.5F + 20F, rowTop[i] + 2, 15 + 2.5F + 20F, rowTop[i] + 2 + 45);
                // The verticals sit at 37.5 (end of the left label column), 105 (middle of the
                // box) and 125 (end of the right label column); the box spans 17.5 to 192.5.
                e.Graphics.DrawLine(penDark, 15 + 2.5F + 87.5F, rowTop[i] + 2, 15 + 2.5F + 87.5F, rowTop[i] + 2 + 45);
                e.Graphics.DrawLine(penDark, 15 + 2.5F + 87.5F + 20F, rowTop[i] + 2, 15 + 2.5F + 87.5F + 20F, rowTop[i] + 2 + 45);

                // 見出し文字の印刷 - Arial 9，中央寄せ
                e.Graphics.DrawString("ID", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 1, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Name", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 6, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Nickname", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 11, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Zip Code", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 16, 20, 5), textFormatCenter);
                // The extra 2.5 mm centres the label vertically in the merged 10 mm address cell.
                e.Graphics.DrawString("Address", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 21 + 2.5F, 20, 5), textFormatCenter);
                // The phone labels are pushed down 5 mm because the address uses two rows, so
                // Phone 1 lands in the cell from +30 to +35.
                e.Graphics.DrawString("Phone 1", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 26 + 5, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Phone 2", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 31 + 5, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Phone 3", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F, rowTop[i] + 2 + 36 + 5, 20, 5), textFormatCenter);
                e.Graphics.DrawString("E-mail 1", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 1, 20, 5), textFormatCenter);
                e.Graphics.DrawString("E-mail 2", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 6, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Web", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 11, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Item 1", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 16, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Item 2", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 21, 20, 5), textFormatCenter);
                e.Graphics.DrawString("Item 3", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 26, 20, 5), textFormatCenter);
                // Placed at +36 inside the merged cell from +30 to +45, not aligned with the last
                // rule.
                e.Graphics.DrawString("Others", new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F, rowTop[i] + 2 + 36, 20, 5), textFormatCenter);

                // 左上欄の印刷 - Arial 9，左寄せ
                txt1 = _dv[rowIndex]["x_psn_id"].ToString();
                // Values start 1.5 mm right of the label column (x = 39) and are 65 wide, ending
                // at 104, just inside the middle divider at 105. _dv[rowIndex] indexes the
                // filtered, sorted view, so pages print rows in view order. A DBNull field prints
                // as empty text.
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 1 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_name1"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 6 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_name2"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 11 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_zip"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 16 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_address1"].ToString();
                // The two address fields go on separate lines inside the merged address cell, at
                // +23 and +28.
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 21 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_address2"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 26 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_phone1"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 31 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_phone2"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 36 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_phone3"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 20F + 1.5F, rowTop[i] + 41 + 2, 65, 5), textFormatLeft);

                // 右上欄の印刷 - Arial 9，左寄せ
                txt1 = _dv[rowIndex]["psn_mail1"].ToString();
                // Right-half values start at 126.5 and end at 191.5, inside the box edge at 192.5.
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 1 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_mail2"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 6 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_website"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 11 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["x_psn_itm1"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 16 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["x_psn_itm2"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 21 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["x_psn_itm3"].ToString();
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 26 + 2, 65, 5), textFormatLeft);
                txt1 = _dv[rowIndex]["psn_other"].ToString();
                // Others uses the wrapping format with a 14 mm height, so long text flows over the
                // merged cell, and LineLimit drops any line that would be cut off at the bottom.
                e.Graphics.DrawString(txt1, new Font("Arial", 9), brush, new RectangleF(15 + 2.5F + 87.5F + 20F + 1.5F, rowTop[i] + 31 + 2, 65, 14), textFormat);

                // Moves to the next view row. The loop count comes from _printSupport for this
                // page, so the rows read depend on its count and its first-row index agreeing with
                // _dv.
                rowIndex++;
            }

            // 区切り線の印刷
            e.Graphics.DrawLine(pen, 15, 278, 210 - 15, 278);

            // ページ数の印刷 - Arial 8.5，中央寄せ
            txt1 = awPrintPreview1.PageNumber.ToString() + " / " + awPrintPreview1.PageCount.ToString();
            // Shows the current page number and the total, for example "2 / 3", centred below the
            // footer rule.
            e.Graphics.DrawString(txt1, new Font("Arial", 8.5F), Brushes.Black, new RectangleF(15, 278 + 4, 180, 5), textFormatCenter);
        }

        #endregion

        #region Event

        /// <summary>
        /// フォーム ロードイベント
        /// </summary>
        private void FormPrv01_Load(object sender, EventArgs e)
        {
            // プレビューフォームのタイトル選定（タグ付けなので表示と無関係）
            this.Text = "Personal Data List";

            // ウインドウの位置を復元する
            AwFormSetting formSetting = new AwFormSetting();
            // Restored before the data load, so the form keeps its saved placement even when it
            // closes immediately.
            formSetting.RestoreLocation(this);
            formSetting.RestoreSize(this);

            // データ取得
            if (!loadData())
            {
                // A failed load leaves _dv null. Returning right after Close skips building
                // _printSupport from it.
                this.Close();
                return;
            }

            // 印刷用クラスのセット
            _printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "");

            // ページ設定
            awPrintPreview1.PageCount = _printSupport.GetPageCount();

            // 画面更新
            awPrintPreview1.Refresh();
        }

        /// <summary>
        /// フォーム クローズイベント
        /// </summary>
        private void FormPrv01_FormClosing(object sender, FormClosingEventArgs e)
        {
            // ウインドウの位置を記憶する
            AwFormSetting formSetting = new AwFormSetting();
            formSetting.SaveLocation(this);
            formSetting.SaveSize(this);
        }

        /// <summary>
        /// ツールストリップ ツールボタンクリックイベント
        /// </summary>
        private void toolStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            // Actions are chosen by position in the toolbar, following the order the designer adds
            // the buttons (Clear, then Search); reordering the buttons changes which action runs.
            switch (toolStrip1.Items.IndexOf(e.ClickedItem))
            {
                case 0:     // クリア
                    // Clearing the filter also drops the filter passed to the constructor, so
                    // every row is shown.
                    _dv.RowFilter = "";
                    break;

                case 1:     // サーチ
                    // The dialog receives the table object rather than _dv. Paging is rebuilt
                    // below after it closes, whatever it changed.
                    FormDlgSearch frm = new FormDlgSearch(_dbExData);
                    frm.ShowDialog(this);
                    // A form shown with ShowDialog is not disposed when it closes, so it is
                    // disposed here.
                    frm.Dispose();
                    break;
            }

            // 印刷用クラスのセット
            _printSupport = new AwDbPrintSupport(_dv, _pageRowMax, "");

            // ページ設定
            awPrintPreview1.PageCount = _printSupport.GetPageCount();

            // 画面更新
            awPrintPreview1.Refresh();
        }

        /// <summary>
        /// カレントページ変更時イベント
        /// プレビュー表示と印刷結果は同様になるよう設定が大切
        /// </summary>
        private void awPrintPreview1_CurrentPageChanged(object sender, AwGraphicsEventArgs e)
        {
            // The page drawn is taken from awPrintPreview1.PageNumber, not from e. Only the
            // Graphics from e is used, so the same method produces both the preview and the
            // printed output.
            drawDocument(e);
        }

        #endregion
    }
}
