/*
 * Builds a 20x10 white bitmap split by a black vertical line at x=10, runs the Eimerfüllung
 * executable under mono with the arguments 2, 3 and red's ARGB value, then checks the rewritten
 * file.
 */
using System.Diagnostics;
using System.Drawing;
using System.IO;
using Xunit;

public class EimerfuellungTests
{
    [Fact]
    public void Fuellt_die_Flaeche_des_Startpunkts_und_schreibt_die_Datei_zurueck()
    {
        // The test writes this file and later expects the program to have rewritten it with the
        // fill applied.
        string tempfile = Microsoft.VisualBasic.FileIO.SpecialDirectories.MyDocuments + @"\cydanor_ini\ubiubi.tmp";
        using (var b = new Bitmap(20, 10))
        {
            using (Graphics g = Graphics.FromImage(b))
            {
                g.Clear(Color.White);
                g.DrawLine(Pens.Black, 10, 0, 10, 9);
            }
            b.Save(tempfile, System.Drawing.Imaging.ImageFormat.Bmp);
        }
        string exe = typeof(Eimerfüllung.Form1).Assembly.Location;
        var p = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" 2 3 " + Color.Red.ToArgb()) { UseShellExecute = false });
        Assert.True(p.WaitForExit(60000));
        // Loading from a byte copy keeps Bitmap from holding the file open.
        using (var b = new Bitmap(new MemoryStream(File.ReadAllBytes(tempfile))))
        {
            Assert.Equal(Color.Red.ToArgb(), b.GetPixel(0, 0).ToArgb());
            // The black line stays black, and pixel (15,5) on its far side stays white, so the
            // fill stopped at the line.
            Assert.Equal(Color.Black.ToArgb(), b.GetPixel(10, 5).ToArgb());
            Assert.Equal(Color.White.ToArgb(), b.GetPixel(15, 5).ToArgb());
        }
    }
}
