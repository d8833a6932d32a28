/*
 * Carries a navigation request to handlers. The navigation type is fixed by the constructor.
 * Handlers can set column name and value arrays for the current row and for a new row, whether
 * deletion asks for confirmation, and whether to cancel the request. Every settable property
 * simply stores what it is given.
 */
using System;
using Telsano;

namespace Telsano.Data
{
	/// <summary>
	/// AwDbManager.NavigateRequestedイベントと共に使われるEventArgs継承クラス
	/// </summary>
	public class AwNavigateRequestedEventArgs : EventArgs
	{
		//	フィールド
		private AwNavigateType	_navigateType;
		/// <summary>
		/// The column arrays stay null until a handler assigns them.
		/// </summary>
		private string[] _currentRowModifyColsName = null;
		private object[] _currentRowModifyColsValue = null;
		private string[] _newRowModifyColsName = null;
		private object[] _newRowModifyColsValue = null;
		/// <summary>
		/// Deletion confirmation defaults to on and cancellation to off, so a request that no
		/// handler changes keeps both defaults.
		/// </summary>
		private bool _deleteConfirmation = true;
		private bool _cancel = false;

		/// <summary>
		/// AwDbManagerの内部クラスであるため、ユーザがインスタンスを生成する必要はありません。
		/// </summary>
		public AwNavigateRequestedEventArgs(AwNavigateType navigateType)
		{
			_navigateType = navigateType;
		}

		/// <summary>
		/// ナビゲートタイプ
		/// </summary>
		public AwNavigateType NavigateType
		{
			get
			{
				return _navigateType;
			}
		}

		/// <summary>
		/// カレント行カラム名
		/// </summary>
		public string[] CurrentRowModifyColsName
		{
			get 
			{ 
				return _currentRowModifyColsName; 
			}
			set 
			{ 
				_currentRowModifyColsName = value;
			}
		}

		/// <summary>
		/// カレント行カラム列
		/// </summary>
		public object[] CurrentRowModifyColsValue
		{
			get 
			{ 
				return _currentRowModifyColsValue; 
			}
			set 
			{ 
				_currentRowModifyColsValue = value;
			}
		}

		/// <summary>
		/// 新規追加行カラム名
		/// </summary>
		public string[] NewRowModifyColsName
		{
			get 
			{ 
				return _newRowModifyColsName; 
			}
			set 
			{ 
				_newRowModifyColsName = value;
			}
		}

		/// <summary>
		/// 新規追加行カラム列
		/// </summary>
		public object[] NewRowModifyColsValue
		{
			get 
			{ 
				return _newRowModifyColsValue; 
			}
			set 
			{ 
				_newRowModifyColsValue = value;
			}
		}

		/// <summary>
		/// 削除確認の有無
		/// </summary>
		public bool DeleteConfirmation
		{
			get 
			{ 
				return _deleteConfirmation; 
			}
			set 
			{ 
				_deleteConfirmation = value;
			}
		}

		/// <summary>
		/// キャンセル
		/// </summary>
		public bool Cancel
		{
			get 
			{ 
				return _cancel; 
			}
			set 
			{ 
				_cancel = value;
			}
		}
	}
}
