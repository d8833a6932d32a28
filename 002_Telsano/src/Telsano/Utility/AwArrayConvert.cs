/*
 * Resizes int, string and object arrays by allocating a new array of the requested length and
 * copying the leading elements across, so the input array is left as it was. The private
 * constructor leaves only the static methods, and the three overloads differ only in element type.
 */
using System;

namespace Telsano.Utility
{
	/// <summary> 配列に関する静的なメソッドを提供します。このクラスは継承できません。 </summary>
	public class AwArrayConvert
	{
		private AwArrayConvert()
		{
		}

		#region 静的メソッド

		/// <summary>配列の長さを変更する。</summary>
		public static int[] ConvertArrayLength(int[] targetArray , int newLength)
		{
			int[] settingArray = new int[newLength];

			if(targetArray == null){
				return settingArray;
			}

			// Copies min(length, newLength) elements: shrinking 5 to 3 keeps the first 3, growing
			// 5 to 7 leaves the last 2 at their default, and a null input gives an all-default
			// array.
			if(targetArray.Length <= newLength){
				Array.Copy(targetArray , settingArray , targetArray.Length);
			}else{
				Array.Copy(targetArray , settingArray , newLength);
			}

			return settingArray;
		}

		/// <summary>配列の長さを変更する。</summary>
		public static string[] ConvertArrayLength(string[] targetArray , int newLength)
		{
			string[] settingArray = new string[newLength];

			if(targetArray == null){
				return settingArray;
			}

			if(targetArray.Length <= newLength){
				Array.Copy(targetArray , settingArray , targetArray.Length);
			}else{
				Array.Copy(targetArray , settingArray , newLength);
			}

			return settingArray;
		}

		/// <summary>配列の長さを変更する。</summary>
		public static object[] ConvertArrayLength(object[] targetArray , int newLength)
		{
			object[] settingArray = new object[newLength];

			if(targetArray == null){
				return settingArray;
			}

			if(targetArray.Length <= newLength){
				Array.Copy(targetArray , settingArray , targetArray.Length);
			}else{
				Array.Copy(targetArray , settingArray , newLength);
			}

			return settingArray;
		}

		#endregion
	}
}
