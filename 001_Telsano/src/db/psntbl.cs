/*
 * Column names of the psntbl table as string constants, each equal to its own identifier, with
 * tblname holding the table name. Code that looks up columns by these strings works only while
 * each value matches the real column name.
 */
namespace db
{
	public class psntbl
	{
		public const string	tblname			= "psntbl";
		public const string	psn_id1			= "psn_id1";
		public const string	psn_id2			= "psn_id2";
		public const string	psn_name1		= "psn_name1";
		public const string	psn_name2		= "psn_name2";
		public const string	psn_zip			= "psn_zip";
		public const string	psn_address1	= "psn_address1";
		public const string	psn_address2	= "psn_address2";
		public const string	psn_phone1		= "psn_phone1";
		public const string	psn_phone2		= "psn_phone2";
		public const string	psn_phone3		= "psn_phone3";
		public const string	psn_mail1		= "psn_mail1";
		public const string	psn_mail2		= "psn_mail2";
		public const string	psn_website		= "psn_website";
		/// <summary>
		/// Three item id columns numbered 1 to 3, the same count as the dtItm1 to dtItm3 tables.
		/// </summary>
		public const string	psn_itm1_id		= "psn_itm1_id";
		public const string	psn_itm2_id		= "psn_itm2_id";
		public const string	psn_itm3_id		= "psn_itm3_id";
		public const string	psn_other		= "psn_other";
		public const string	psn_editor_id	= "psn_editor_id";
		public const string	psn_timestamp	= "psn_timestamp";
		
		/// <summary>
		/// A separate group of ten x_ names; each sort name pairs by number with x_psn_itm1 to
		/// x_psn_itm3.
		/// </summary>
		public const string	x_psn_id		= "x_psn_id";
		public const string	x_psn_address	= "x_psn_address";
		public const string	x_psn_itm1		= "x_psn_itm1";
		public const string	x_psn_itm2		= "x_psn_itm2";
		public const string	x_psn_itm3		= "x_psn_itm3";
		public const string	x_psn_itm1_sort	= "x_psn_itm1_sort";
		public const string	x_psn_itm2_sort	= "x_psn_itm2_sort";
		public const string	x_psn_itm3_sort	= "x_psn_itm3_sort";
		public const string	x_psn_editor	= "x_psn_editor";
		public const string	x_psn_filter	= "x_psn_filter";
	}
}
