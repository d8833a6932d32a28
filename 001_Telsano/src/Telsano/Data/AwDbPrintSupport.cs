/*
 * Splits the rows of a DataView into printed pages and records, for each page, its row count, the
 * position of its first row and its grouping value. It also records how many pages that value's
 * group spans and the page's zero-based index within the group. The constructor does all the work
 * through analyzeData, so the Get methods only read the filled arrays, using 1-based page numbers.
 * A new page starts when a page reaches the row limit or when the grouping column's text changes
 * between adjacent rows. An empty grouping column name makes all pages one group.
 */
using System;
using System.Data;
using Telsano.Utility;

namespace Telsano.Data
{
	/// <summary>
	/// データベース印刷補助クラス
	/// このクラスをインスタンス化すると以下の情報が入手できる。
	///		・印刷されるページの数
	///		・各ページ毎の明細行数
	///		・各ページ毎の先頭行のPosition値
	///		・グループキー値（ページ内でAのCDなど）
	///		・同一グループ内での印刷総ページ数（1/2ページの2とか）
	///		・同一グループ内でのページインデックス（1/2ページの2とか）
	/// </summary>
	public class AwDbPrintSupport 
	{
		/// <summary>
		/// 印刷ページ数
		/// </summary>
		private int _pageCount = 0;
		/// <summary>
		/// 各ページ毎の行数を格納する配列
		/// </summary>
		private int[] _pageRowCount = new int[1];
		/// <summary>
		/// 各ページ毎の先頭行のPosition値を格納する配列
		/// </summary>
		private int[] _pageFirstRowIndex = new int[1];
		/// <summary>
		/// 各ページ毎の同じキー値に属するグループの印刷総ページ数
		/// </summary>
		private int[] _pageCountInGroup = new int[1];
		/// <summary>
		/// 各ページ毎の同じキー値に属するグループのページインデックス
		/// </summary>
		private int[] _pageIndexInGroup = new int[1];
		/// <summary>
		/// 各ページ毎のグルーピングキー値
		/// </summary>
		private object[] _pageGroupingValue = new object[1];

		/// <summary>
		/// コンストラクタ
		/// 印刷データを解析し各ページ毎の情報を配列に格納する。
		/// </summary>
		/// <param name="printData">印刷データ</param>
		/// <param name="pageRowCountMax">最大ページ毎行数（例：1ページ最大行数が32行の場合32）</param>
		/// <param name="groupingColName">グルーピングカラム名（例：A相の場合PV_CD、WZ相の場合HOLE_NO）</param>
		public AwDbPrintSupport(DataView printData, int pageRowCountMax, string groupingColName)
		{
			//	データの解析
			this.analyzeData(printData, pageRowCountMax, groupingColName);

		}

		/// <summary>
		/// ページ印刷数取得
		/// </summary>
		/// <returns>印刷ページ数</returns>
		public int GetPageCount()
		{
			// Is 0 when the view had no rows.
			return this._pageCount;
		}

		/// <summary>
		/// 各ページ毎の明細行数取得
		/// </summary>
		/// <param name="pageNumber">ページ番号（1始まり）</param>
		/// <returns>明細行数</returns>
		public int GetPageRowCount(int pageNumber)
		{
			// Page n reads slot n - 1, so a number outside 1 to GetPageCount() throws
			// IndexOutOfRangeException, except that page 1 of an empty view returns the initial 0.
			return this._pageRowCount[pageNumber - 1];
		}

		/// <summary>
		/// 各ページ毎の先頭行Position値取得
		/// </summary>
		/// <param name="pageNumber">ページ番号（1始まり）</param>
		/// <returns>先頭行のPosition値</returns>
		public int GetPageFirstRowIndex(int pageNumber)
		{
			return this._pageFirstRowIndex[pageNumber - 1];
		}

		/// <summary>
		/// ページのグループ内インデックス取得
		/// </summary>
		/// <param name="pageNumber">ページ番号（1始まり）</param>
		/// <returns>ページのグループ内インデックス</returns>
		public int GetPageIndexInGroup(int pageNumber)
		{
			// The index is zero-based: for two pages with one key, the second page returns 1,
			// while GetPageCountInGroup returns 2 for both.
			return this._pageIndexInGroup[pageNumber - 1];
		}

		/// <summary>
		/// 同じキー値に属するページの数取得
		/// </summary>
		/// <param name="pageNumber">ページ番号（1始まり）</param>
		/// <returns>グループ内ページ数</returns>
		public int GetPageCountInGroup(int pageNumber)
		{
			// Without a grouping column every page reports the total page count here.
			return this._pageCountInGroup[pageNumber - 1];
		}

		/// <summary>
		/// 各ページ毎のグループキー値
		/// </summary>
		/// <param name="pageNumber">ページ番号（1始まり）</param>
		/// <returns>グループキー値</returns>
		public Object GetPageGroupingValue(int pageNumber)
		{
			// Holds the raw column value of the page's first row, or null when no grouping column
			// was given.
			return this._pageGroupingValue[pageNumber - 1];
		}

		/// <summary>
		/// データベースの印刷データを解析しフィールドを初期化する。
		/// </summary>
		/// <param name="printData">印刷データ</param>
		/// <param name="pageRowCountMax">最大ページ毎行数（例：1ページ最大行数が32行の場合32）</param>
		/// <param name="groupingColName">グルーピングカラム名（例：A相の場合PV_CD、WZ相の場合HOLE_NO）</param>
		private void analyzeData(DataView printData, int pageRowCountMax, string groupingColName)
		{
			// pageIndex is the zero-based page being filled, and pageRowCount is the 1-based
			// position of row i on that page.
			int			pageIndex = 0;
			int			pageRowCount = 1;
			// The first pass compares grouping values as ToString text, so values with equal text
			// stay on one page.
			string		currentGoupingValue = "";
			string		nextGroupingValue = "";
			
			//	印刷データが０件の場合
			if(printData.Count == 0)
			{
				// With no rows, _pageCount stays 0 and the group arrays keep their single initial
				// slot.
				return;
			}

			//	初期グルーピングキー値取得
			if(groupingColName != "")
			{
				// Row 0's key seeds the comparison so the first row never starts an extra page.
				currentGoupingValue = printData[0][groupingColName].ToString();
			}

			//	印刷データを全て解析
			for(int i=0; i<printData.Count; i++)
			{
				//	ページの先頭行になっている場合
				if(pageRowCount == 1)
				{
					//	ページ先頭行Position値取得
					this._pageFirstRowIndex[pageIndex] = i;

					//	ページグルーピングキー値取得
					if(groupingColName != "")
					{
						// Stored as the raw object, not its text, because the grouping pass below
						// compares these with Equals.
						this._pageGroupingValue[pageIndex] = printData[i][groupingColName];
					}
					else
					{
						this._pageGroupingValue[pageIndex] = null;
					}
				}
				
				//	ページ行数取得
				this._pageRowCount[pageIndex] = pageRowCount;

				//	データ行の最終行の場合、抜ける
				if(i == (printData.Count - 1))
				{
					// The last row ends the pass before a nonexistent next row is read; its page's
					// row count was already written just above.
					break;
				}

				//	ページ行数が最大値より小さい場合
				if(pageRowCount < pageRowCountMax)
				{
					//	次行のグルーピングキー値取得
					if(groupingColName != "")
					{
						// The next row's key decides whether row i + 1 continues this page; with
						// no grouping column both keys stay empty, so only the row limit splits
						// pages.
						nextGroupingValue = printData[i + 1][groupingColName].ToString();
					}
					else
					{
						nextGroupingValue = "";
					}

					//	現在行と次行のグルーピングキー値が等しい場合、次行も同じページに印刷
					if(currentGoupingValue == nextGroupingValue)
					{
						// Row i + 1 will sit one position further down the same page.
						pageRowCount++;
					}
					//	等しくない場合
					else
					{
						//	現在のキー値を入れ替え
						currentGoupingValue = nextGroupingValue;

						//	ページを進める
						pageIndex++;

						//	ページ行数を１にして次ページの１行目にする
						pageRowCount = 1;

						//	配列を１つ増やす
						this._pageRowCount = AwArrayConvert.ConvertArrayLength(this._pageRowCount, pageIndex + 1);
						// The per-page arrays are passed to AwArrayConvert.ConvertArrayLength with
						// pageIndex + 1 so the next iteration can write slot pageIndex; the group
						// count and index arrays are not touched here because they are reallocated
						// after this loop.
						this._pageFirstRowIndex = AwArrayConvert.ConvertArrayLength(this._pageFirstRowIndex, pageIndex + 1);
						this._pageGroupingValue = AwArrayConvert.ConvertArrayLength(this._pageGroupingValue, pageIndex + 1);
					}
				}
				//	ページ行数が最大値以上の場合
				else
				{
					//	次行のグルーピングキー値取得
					if(groupingColName != "")
					{
						// The page is full, so a new page starts even if the key is unchanged.
						// Example with a limit of 3 and keys A, A, A, A, B: rows 0 to 2 fill page
						// 1, row 3 starts page 2 because of the limit, and row 4 starts page 3
						// because B differs, giving page keys A, A, B.
						nextGroupingValue = printData[i + 1][groupingColName].ToString();
					}
					else
					{
						nextGroupingValue = "";
					}

					//	現在のキー値を入れ替え
					currentGoupingValue = nextGroupingValue;

					//	ページを進める
					pageIndex++;

					//	ページ行数を１にして次ページの１行目にする
					pageRowCount = 1;

					//	配列を１つ増やす
					this._pageRowCount = AwArrayConvert.ConvertArrayLength(this._pageRowCount, pageIndex + 1);
					this._pageFirstRowIndex = AwArrayConvert.ConvertArrayLength(this._pageFirstRowIndex, pageIndex + 1);
					this._pageGroupingValue = AwArrayConvert.ConvertArrayLength(this._pageGroupingValue, pageIndex + 1);
				}
			}

			//	ページ印刷数取得
			this._pageCount = pageIndex + 1;

			//	グループ印刷総ページ数とグループページインデックスを取得			
			//	グループ先頭ページインデックス取得
			int groupFirstPageIndex = 0;
			//	グループページ数取得
			int groupPageCount = 0;

			//	最初のグルーピングキー値取得
			Object currentGroupValue = this._pageGroupingValue[0];

			//	ページ数分の配列を確保
			this._pageCountInGroup = new int[this._pageCount];
			// Both arrays are sized to the final page count. The pass below walks pages in order
			// and counts pages while the stored value Equals the current group's value. When the
			// value changes, the finished group's pages get that count and indexes 0, 1 and so on,
			// and a new group starts with count 1. The last page closes the open group; if its
			// value is new, it forms a one-page group with index 0. Pages A, A, B give counts 2,
			// 2, 1 and indexes 0, 1, 0.
			this._pageIndexInGroup = new int[this._pageCount];

			//	グルーピングカラムが指定されていなかった場合
			if(groupingColName == "")
			{
				//	同一キーで構成されるグループが１つの場合
				for(int i=0; i<this._pageCount; i++)
				{
					// Without a grouping column all pages form one group, so each page gets the
					// total count and its own position as index.
					this._pageCountInGroup[i] = this._pageCount;

					this._pageIndexInGroup[i] = i;
				}
				// Returning here keeps the grouping pass from calling Equals on the null values
				// stored for every page.
				return;
			}

			//	印刷されたページ分繰り返し
			for(int pageIndex2=0; pageIndex2<this._pageCount; pageIndex2++)
			{
				//	現在行が最終印刷ページではない場合
				if(pageIndex2 != (this._pageCount - 1))
				{
					//	現在行と次行のグルーピングキー値が等しい場合
					if(currentGroupValue.Equals(this._pageGroupingValue[pageIndex2]) == true)
					{
						//	同一キーで構成されるグループの印刷総ページを１進める
						groupPageCount++;
					}
					//	等しくない場合
					else
					{
						//	２ーページインデックスをカウントする为の変数
						int pageIndexTemp = 0;

						//	現グループ先頭＾ページから現在のページまでを繰り返し
						for(int j=groupFirstPageIndex; j<pageIndex2; j++)
						{
							//	グループの総印刷ページ数セット
							this._pageCountInGroup[j] = groupPageCount;

							//	グループのページインデックスセット
							this._pageIndexInGroup[j] = pageIndexTemp;

							//	ページインデックスを１進める
							pageIndexTemp++;
						}
						//	現グループキーを新グルーピングキーに置き換え
						currentGroupValue = this._pageGroupingValue[pageIndex2];

						//	新グループ先頭ページインデックスに現在行のページインデックスをセット
						groupFirstPageIndex = pageIndex2;

						//	新グループの総印刷ページ数を１にセット
						groupPageCount = 1;
					}
				}
				//	現在行が最終行の場合
				else
				{
					//	現在行と次行のグルーピングキー値が等しい場合
					if(currentGroupValue.Equals(this._pageGroupingValue[pageIndex2]) == true)
					{
						//	同一キーで構成されるグループの印刷総ページを１進める
						groupPageCount++;

						//	２ーページインデックスをカウントする為の変数
						int pageIndexTemp = 0;

						//	現グループ先頭＾ページから現在のページまでを繰り返し
						for(int j=groupFirstPageIndex; j<=pageIndex2; j++)
						{
							//	グループの総印刷ページ数セット
							this._pageCountInGroup[j] = groupPageCount;

							//	グループのページインデックスセット
							this._pageIndexInGroup[j] = pageIndexTemp;

							//	ページインデックスを１進める
							pageIndexTemp++;
						}
					}
					//	異なる場合
					else
					{
						//	２ーページインデックスをカウントする為の変数
						int pageIndexTemp = 0;

						//	現グループ先頭＾ページから現在のページの１つ前までを繰り返し
						for(int j=groupFirstPageIndex; j<pageIndex2; j++)
						{
							//	グループの総印刷ページ数セット
							this._pageCountInGroup[j] = groupPageCount;

							//	グループのページインデックスセット
							this._pageIndexInGroup[j] = pageIndexTemp;

							//	ページインデックスを１進める
							pageIndexTemp++;
						}

						//	最終ページのグループは必ず１ページ
						this._pageCountInGroup[pageIndex2] = 1;

						//	最終ページのインデックスは必ず０
						this._pageIndexInGroup[pageIndex2] = 0;

					}
				}
			}
		}

	}
}
