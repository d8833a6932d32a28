/*
 * Carries the outcome of a navigation to handlers: the navigation type, its result and the
 * resulting data state. All three are fixed by the constructor and exposed only through read-only
 * properties, so handlers can read but not change them.
 */
using System;
using Telsano;

namespace Telsano.Data
{
	/// <summary>
	/// AwDbManager.NavigateCompletedイベントと共に使われるEventArgs継承クラス
	/// </summary>
	public class AwNavigateCompletedEventArgs : EventArgs
	{
		//	フィールド
		private AwNavigateType	_navigateType;
		private AwNavigateResult _navigateResult;
		private AwDataState _dataState;

		/// <summary>
		/// AwDbManagerの内部クラスであるため、ユーザがインスタンスを生成する必要はありません。
		/// </summary>
		public AwNavigateCompletedEventArgs(AwNavigateType navigateType, AwNavigateResult navigateResult, AwDataState dataState)
		{
			// Values are stored as given, without checks.
			_navigateType = navigateType;
			_navigateResult = navigateResult;
			_dataState = dataState;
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
		/// ナビゲート結果
		/// </summary>
		public AwNavigateResult NavigateResult
		{
			get
			{
				return _navigateResult;
			}
		}

		/// <summary>
		/// データ状態
		/// </summary>
		public AwDataState DataState
		{
			get 
			{ 
				return _dataState; 
			}
		}

	}
}
