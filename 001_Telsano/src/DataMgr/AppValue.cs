/*
 * Three static fields shared across the application; the constructor does nothing.
 */
using System;

namespace DataMgr
{
	public class AppValue
	{
		public static string		EditionName;
		public static string		DataVersion;
		public static System.Guid	UpdateCheckId;


		public AppValue()
		{
		}
	}
}
