/*
 * Names of the four DataSet tables that LoadCommonData fills.
 */
namespace db
{
	public class dt
	{
		public const string	dtEditor		= "dtEditor";
		public const string	dtItm1			= "dtItm1";
		public const string	dtItm2			= "dtItm2";
		public const string	dtItm3			= "dtItm3";
	}
}
