/*
 * Column names of stmtbl as constants; stm_timestamp is the value that AppCommon compares and
 * rewrites.
 */
namespace db
{
	public class stmtbl
	{
		public const string	tblname			= "stmtbl";
		public const string	stm_name		= "stm_name";
		public const string	stm_dataver		= "stm_dataver";
		public const string	stm_password1	= "stm_password1";
		public const string	stm_password2	= "stm_password2";
		public const string	stm_timestamp	= "stm_timestamp";
	}
}
