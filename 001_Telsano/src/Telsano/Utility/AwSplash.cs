/*
 * Shows a splash form on a separate thread until the caller asks it to end. BeginSplash stores the
 * form and starts the thread. EndSplash only sets a flag, which the thread polls every 10 ms
 * before it hides and closes the form.
 */
using System;
using System.Threading;
using System.Windows.Forms;


namespace Telsano.Utility
{
	/// <summary>
	/// Splash画面を表示するクラス
	/// </summary>
	public class AwSplash
	{
		private Form _splashScreen;
		private bool _requestedToEnd = false;


		/// <summary>
		/// AwSplashのインスタンスを初期化します
		/// </summary>
		public AwSplash()
		{
		}


		/// <summary>
		/// Splashで表示するFormオブジェクトを指定して、Splashを開始
		/// </summary>
		/// <param name="splashScreen">Splashで表示するFormオブジェクト</param>
		public void BeginSplash(Form splashScreen)
		{
			this._splashScreen = splashScreen;
			Thread splash_thread = new Thread(new ThreadStart(splash_Thread));
			splash_thread.Start();
		}


		/// <summary>
		/// Splashを終了します
		/// </summary>
		public void EndSplash()
		{
			// クローズするようにリクエスト
			_requestedToEnd = true;
		}


		/// <summary>
		/// Splash表示のスレッドメソッド
		/// </summary>
		private void splash_Thread()
		{
			// 以下のコードはあえてBeginInvoke()を使わないことが重要
			_splashScreen.Show();
			_splashScreen.Update();

			// 約１秒間スプラッシュフォームを表示し続ける
			long startTime = System.DateTime.Now.Ticks;
			while (true)
			{
				System.Threading.Thread.Sleep(10);
				if (_requestedToEnd)
				{
					// 10,000,000 ticks of 100 ns make one second from the start time, so an early
					// EndSplash still keeps the splash up for at least that long.
					if (10000000 < (System.DateTime.Now.Ticks - startTime))	// 決め打ち対応
					{
						break;
					}
				}
			}
			_splashScreen.Hide();
			_splashScreen.Close();
		}
	}
}
