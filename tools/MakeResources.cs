// Writes the blank placeholder resources that the forms load through ResourceManager(typeof(X)):
// one <Class>.resources beside each form, embedded by its project as <Namespace>.<Class>.resources.
// The pictures are blank white: a 16x16 icon, a 400x300 splash background and 16x16 toolbar images,
// as many as the toolbar's ImageIndex values use. Mono cannot serialize an ImageListStreamer, so its
// "Data" is written here in the Windows form that Mono reads: "MSFt", then run-length pairs of the
// image-list header, a bitmap with four images a row and a 1-bit mask (all opaque).
// Run from the root with Mono:
//   mcs -r:System.Drawing -r:System.Windows.Forms -out:/tmp/MakeResources.exe tools/MakeResources.cs && mono /tmp/MakeResources.exe
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Resources;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;

class MakeResources
{
	static void Main()
	{
		Write("003_DataMgr/src/DataMgr/FormMain.resources", 3, true, false);
		Write("001_Telsano/src/DataMgr/FormSplash.resources", 0, false, true);
		Write("001_Telsano/src/DataMgr/FormEditPsn.resources", 3, true, false);
		Write("001_Telsano/src/DataMgr/FormEditItm.resources", 0, true, false);
		Write("001_Telsano/src/DataMgr/FormPrv01.resources", 2, true, false);
		Write("001_Telsano/src/DataMgr/FormPrv02.resources", 2, true, false);
		Write("001_Telsano/src/Telsano/Data/AwDbNavigate.resources", 10, false, false);
	}

	static void Write(string path, int images, bool icon, bool background)
	{
		using (ResourceWriter rw = new ResourceWriter(path))
		{
			if (0 < images)
			{
				MemoryStream ms = new MemoryStream();
				new BinaryFormatter().Serialize(ms, new ImageStream(ImageListData(images)));
				rw.AddResourceData("imageList1.ImageStream", typeof(ImageListStreamer).AssemblyQualifiedName, ms.ToArray());
			}
			if (icon)
			{
				rw.AddResource("$this.Icon", new Icon(new MemoryStream(IconData())));
			}
			if (background)
			{
				rw.AddResource("$this.BackgroundImage", Blank(400, 300, PixelFormat.Format24bppRgb));
			}
		}
	}

	static Bitmap Blank(int width, int height, PixelFormat format)
	{
		Bitmap bmp = new Bitmap(width, height, format);
		using (Graphics g = Graphics.FromImage(bmp))
		{
			g.Clear(Color.White);
		}
		return bmp;
	}

	static byte[] BmpData(Bitmap bmp)
	{
		MemoryStream ms = new MemoryStream();
		bmp.Save(ms, ImageFormat.Bmp);
		return ms.ToArray();
	}

	static byte[] ImageListData(int images)
	{
		int rows = (images + 3) / 4;
		MemoryStream raw = new MemoryStream();
		BinaryWriter w = new BinaryWriter(raw);
		w.Write((ushort)0x4C49);		// "IL"
		w.Write((ushort)0x101);			// version
		w.Write((ushort)images);		// cCurImage
		w.Write((ushort)(rows * 4));	// cMaxImage
		w.Write((ushort)4);				// cGrow (images a row)
		w.Write((ushort)16);			// cx
		w.Write((ushort)16);			// cy
		w.Write(0xFFFFFFFF);			// clrBk: none
		w.Write((ushort)0x21);			// ILC_COLOR32 | ILC_MASK
		for (int i = 0; i < 4; i++)
		{
			w.Write((short)-1);			// overlays
		}
		w.Write(BmpData(Blank(64, rows * 16, PixelFormat.Format24bppRgb)));
		Bitmap mask = new Bitmap(64, rows * 16, PixelFormat.Format1bppIndexed);
		w.Write(BmpData(mask));
		w.Flush();

		MemoryStream data = new MemoryStream();
		data.Write(new byte[] { (byte)'M', (byte)'S', (byte)'F', (byte)'t' }, 0, 4);
		byte[] bytes = raw.ToArray();
		for (int i = 0; i < bytes.Length; )
		{
			int n = 1;
			while (i + n < bytes.Length && n < 255 && bytes[i + n] == bytes[i])
			{
				n++;
			}
			data.WriteByte((byte)n);
			data.WriteByte(bytes[i]);
			i += n;
		}
		return data.ToArray();
	}

	static byte[] IconData()
	{
		MemoryStream ms = new MemoryStream();
		BinaryWriter w = new BinaryWriter(ms);
		w.Write((short)0); w.Write((short)1); w.Write((short)1);		// ICONDIR: one image
		w.Write((byte)16); w.Write((byte)16); w.Write((byte)0); w.Write((byte)0);
		w.Write((short)1); w.Write((short)32);
		w.Write(40 + 16 * 16 * 4 + 16 * 4);								// bytes of the image
		w.Write(6 + 16);													// its offset
		w.Write(40); w.Write(16); w.Write(32);							// BITMAPINFOHEADER (height: colour + mask)
		w.Write((short)1); w.Write((short)32);
		w.Write(0); w.Write(0); w.Write(0); w.Write(0); w.Write(0); w.Write(0);
		for (int i = 0; i < 16 * 16; i++)
		{
			w.Write(unchecked((int)0xFFFFFFFF));							// white, opaque
		}
		w.Write(new byte[16 * 4]);										// AND mask: opaque
		w.Flush();
		return ms.ToArray();
	}

	/// <summary>Serializes as an ImageListStreamer holding the given "Data".</summary>
	[Serializable]
	class ImageStream : ISerializable
	{
		byte[] data;

		public ImageStream(byte[] data)
		{
			this.data = data;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.FullTypeName = typeof(ImageListStreamer).FullName;
			info.AssemblyName = typeof(ImageListStreamer).Assembly.FullName;
			info.AddValue("Data", this.data);
		}
	}
}
