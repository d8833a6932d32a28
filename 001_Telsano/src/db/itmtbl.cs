/*
 * Column names of the itmtbl table as constants, each string equal to its identifier, with tblname
 * holding the table name.
 */
namespace db
{
	public class itmtbl
	{
		public const string	tblname			= "itmtbl";
		public const string	itm_id1			= "itm_id1";
		public const string	itm_id2			= "itm_id2";
		public const string	itm_name1		= "itm_name1";
		public const string	itm_name2		= "itm_name2";
		public const string	itm_sort		= "itm_sort";
		public const string	itm_editor_id	= "itm_editor_id";
		public const string	itm_timestamp	= "itm_timestamp";
		public const string	x_itm_editor	= "x_itm_editor";
		public const string	x_itm_filter	= "x_itm_filter";
	}
}
