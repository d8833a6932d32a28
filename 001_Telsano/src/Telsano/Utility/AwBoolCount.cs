namespace Telsano.Utility
{
	/// <summary>
	/// ブール値の追加を行い、その配置の合計値を保持するクラス
	/// </summary>
	public class AwBoolCount
	{
		/// <summary>
		/// 真の合計値
		/// </summary>
		private int _trueCount=0;

		/// <summary>
		/// 偽の合計値
		/// </summary>
		private int _falseCount=0;


		/// <summary>
		/// AwBoolCoutクラスの新しいインスタンスを初期化します
		/// </summary>
		public AwBoolCount()
		{
		}


		/// <summary>
		/// 加算された真値を取得します
		/// </summary>
		public int TrueCount
		{
			get {return this._trueCount;}
		}


		/// <summary>
		/// 加算された偽値を取得します
		/// </summary>
		public int FalseCount
		{
			get {return this._falseCount;}
		}


		/// <summary>
		/// ブール値を追加します
		/// </summary>
		/// <param name="value"></param>
		public void AddValue(bool value)
		{
			// Each call increments exactly one counter, so TrueCount plus FalseCount equals the
			// calls made since the last Reset.
			if (value)
			{
				_trueCount++;
			}
			else
			{
				_falseCount++;
			}
		}


		/// <summary>
		/// データをリセットします
		/// </summary>
		public void Reset()
		{
			// Both counters return to zero together, so earlier results never leak into the next
			// tally.
			this._trueCount = 0;
			this._falseCount = 0;
		}
	}
}
