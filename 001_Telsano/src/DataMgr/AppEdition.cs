/*
 * Three edition names as string constants, one per product edition.
 */
namespace DataMgr
{
	public class AppEdition
	{
		public const string LightEdition			= "Light Edition";
		public const string StandardEdition			= "Standard Edition";
		public const string ProfessionalEdition		= "Professional Edition";
	}
}
