using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Reflection;
using System.Windows.Forms;
using Telsano.PrintPreview;
using Xunit;

namespace Telsano.Tests
{
	/// <summary>
	/// AwPrintPreview: CurrentPageChanged for the shown page and for every printed page.
	/// </summary>
	public class AwPrintPreviewTests
	{
		/// <summary>
		/// Prints the control's document, each page rendered to an image (one pixel a millimetre);
		/// returns what the handler saw of each page (PageNumber, e.PageNumber, IsPrinter, unit) and
		/// the number of pages. Mono's PrintDocument.Print wants a CUPS printer even for a preview
		/// controller, so the document's print loop (BeginPrint, PrintPage while HasMorePages,
		/// EndPrint) is run here as Print runs it.
		/// </summary>
		private static List<string> print(AwPrintPreview preview)
		{
			List<string> seen = new List<string>();
			AwCurrentPageChangedEventHandler handler = delegate(object sender, AwGraphicsEventArgs e)
			{
				seen.Add(preview.PageNumber + "," + e.PageNumber + "," + e.IsPrinter + "," + e.Graphics.PageUnit);
			};
			preview.CurrentPageChanged += handler;
			BindingFlags flags = BindingFlags.NonPublic | BindingFlags.Instance;
			PrintDocument document = (PrintDocument)typeof(AwPrintPreview)
				.GetMethod("newPrintDocument", flags).Invoke(preview, null);
			PrintEventArgs print = new PrintEventArgs();
			typeof(PrintDocument).GetMethod("OnBeginPrint", flags).Invoke(document, new object[] {print});
			int pages = 0;
			PrintPageEventArgs page = null;
			while (!print.Cancel && (page == null || page.HasMorePages))
			{
				using (Bitmap image = new Bitmap(210, 297))
				{
					image.SetResolution(25.4F, 25.4F);
					using (Graphics g = Graphics.FromImage(image))
					{
						page = new PrintPageEventArgs(g, new Rectangle(0, 0, 827, 1169),
							new Rectangle(0, 0, 827, 1169), document.DefaultPageSettings);
						typeof(PrintDocument).GetMethod("OnPrintPage", flags).Invoke(document, new object[] {page});
						pages++;
					}
				}
			}
			typeof(PrintDocument).GetMethod("OnEndPrint", flags).Invoke(document, new object[] {print});
			preview.CurrentPageChanged -= handler;
			seen.Add(pages + " pages");
			return seen;
		}

		[Fact]
		public void PrintsEveryPageWithItsPageNumber()
		{
			AwPrintPreview preview = new AwPrintPreview();
			preview.PageCount = 3;
			Assert.Equal(new string[] {
				"1,1,True,Millimeter", "2,2,True,Millimeter", "3,3,True,Millimeter", "3 pages"}, print(preview));
			// The shown page stays the first.
			Assert.Equal(1, preview.PageNumber);
		}

		[Fact]
		public void ShowsTheCurrentPageAndNoneWithoutPages()
		{
			Form form = new Form();
			AwPrintPreview preview = new AwPrintPreview();
			preview.Dock = DockStyle.Fill;
			form.Controls.Add(preview);
			List<string> seen = new List<string>();
			preview.CurrentPageChanged += delegate(object sender, AwGraphicsEventArgs e)
			{
				seen.Add(preview.PageNumber + "," + e.IsPrinter + "," + e.Graphics.PageUnit);
			};
			form.Show();
			preview.Refresh();
			Application.DoEvents();
			Assert.Empty(seen);

			preview.PageCount = 4;
			preview.GetType().GetMethod("showPage", BindingFlags.NonPublic | BindingFlags.Instance)
				.Invoke(preview, new object[] {4});
			// A smaller count keeps the shown page in range.
			preview.PageCount = 2;
			preview.Refresh();
			Application.DoEvents();
			Assert.Equal("2,False,Millimeter", seen[seen.Count - 1]);

			seen.Clear();
			preview.PageCount = 0;
			preview.Refresh();
			Application.DoEvents();
			Assert.Equal(new string[] {"0 pages"}, print(preview));
			Assert.Empty(seen);
			form.Dispose();
		}
	}
}
