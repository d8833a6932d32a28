/*
 * Returns a new array of the requested length that holds the leading elements of a given int,
 * string or object array, and all three overloads use the same logic. Extra slots keep their
 * default value and surplus source elements are dropped. The source array is not modified.
 */
using System;

namespace Telsano.Utility
{
	/// <summary>
	/// 任意の配列の長さの調整の処理を行うクラス
	/// </summary>
	public class AwArrayConvert
	{
		private AwArrayConvert()
		{
		}


		/// <summary>
		/// int配列の長さを任意の長さで返す
		/// </summary>
		/// <param name="targetArray"></param>
		/// <param name="newLength"></param>
		/// <returns></returns>
		public static int[] ConvertArrayLength(int[] targetArray, int newLength)
		{
			int [] newArray = new int[newLength];
			// A null source gives an array of newLength default values.
			if (targetArray == null) return newArray;
            // The number of elements copied is the smaller of the source length and newLength. A
            // 5-element source with newLength 3 keeps the first 3; with newLength 7 all 5 are
            // copied and the last 2 stay default.
            if (targetArray.Length <= newLength)
			{
				Array.Copy(targetArray, newArray, targetArray.Length);
			}
			else
			{
				Array.Copy(targetArray, newArray, newLength);
			}
			return newArray;
        }


		/// <summary>
		/// string配列の長さを任意の長さで返す
		/// </summary>
		/// <param name="targetArray"></param>
		/// <param name="newLength"></param>
		/// <returns></returns>
		public static string[] ConvertArrayLength(string[] targetArray, int newLength)
		{
			string [] newArray = new string[newLength];
			if (targetArray == null) return newArray;
            if (targetArray.Length <= newLength)
			{
				Array.Copy(targetArray, newArray, targetArray.Length);
			}
			else
			{
				Array.Copy(targetArray, newArray, newLength);
			}
			return newArray;
		}


		/// <summary>
		/// object配列の長さを任意の長さで返す
		/// </summary>
		/// <param name="targetArray"></param>
		/// <param name="newLength"></param>
		/// <returns></returns>
		public static object[] ConvertArrayLength(object[] targetArray, int newLength)
		{
			object [] newArray = new object[newLength];
			if (targetArray == null) return newArray;
            if (targetArray.Length <= newLength)
			{
				Array.Copy(targetArray, newArray, targetArray.Length);
			}
			else
			{
				Array.Copy(targetArray, newArray, newLength);
			}
			return newArray;
		}
	}
}
