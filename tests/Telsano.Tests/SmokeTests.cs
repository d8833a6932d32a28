using Xunit;
namespace Telsano.Tests
{
	public class SmokeTests
	{
		[Fact]
		public void Smoke() { Assert.True(new System.Windows.Forms.Form() != null); }
	}
}
