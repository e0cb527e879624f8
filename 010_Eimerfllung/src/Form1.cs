/*
 * Reads a start point and a colour from the command line, or falls back to (50, 50) and coral when
 * there are no arguments. It loads a bitmap from a temporary file under My Documents and copies it
 * onto a fresh editable bitmap. FloodFill then recolours the area around the start pixel that has
 * the same colour. The result is written back over the same file, and the form closes once Load
 * finishes.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Forms;
using FileIO = Microsoft.VisualBasic.FileIO;
using Eimerfüllung.My;
using Microsoft.VisualBasic.CompilerServices;

namespace Eimerfüllung
{
    public partial class Form1
    {
        public Form1()
        {
            Load += Form1_Load;

            // The same path is read at the start of Load and overwritten at the end, so it acts as
            // both input and output.
            tempfolder = FileIO.SpecialDirectories.MyDocuments + @"\cydanor_ini";
            tempfile = tempfolder + @"\ubiubi.tmp";

            InitializeComponent();
        }

        private void Form1_Load(System.Object sender, EventArgs e)
        {
            // Element 0 is the program path, so the user values start at index 1 in the order x,
            // y, colour.
            string[] Args = Environment.GetCommandLineArgs();
            int QuellX, QuellY;
            Color NeueFarbe;
            if (Args.Length > 1)
            {
                QuellX = Conversions.ToInteger(Args[1]);
                QuellY = Conversions.ToInteger(Args[2]);
                // The integer is read as packed ARGB, e.g. -65536 (0xFFFF0000) gives opaque red.
                NeueFarbe = Color.FromArgb(Conversions.ToInteger(Args[3]));
                TextBox1.Text = Args[1] + "\r\n" + Args[2] + "\r\n" + Args[3];
            }
            else
            {
                QuellX = 50;
                QuellY = 50;
                NeueFarbe = Color.Coral;
            }

            // A Bitmap made from a file keeps that file locked. Drawing it onto a new bitmap and
            // disposing bmp4 frees the file so the later Save can overwrite it.
            bmp4 = new Bitmap(tempfile);

            Bitmap bitmap = new Bitmap(bmp4.Width, bmp4.Height);

            using (Graphics gr = Graphics.FromImage(bitmap))     // mache eine neue Bitmap, sie als editierfähig
            {
                gr.DrawImage(bmp4, 0, 0, bmp4.Width, bmp4.Height);
            }
            bmp4.Dispose();

            FloodFill(bitmap, QuellX, QuellY, NeueFarbe);

            bitmap.Save(tempfile, ImageFormat.MemoryBmp);

            bitmap.Dispose();

            Close();
        }

        public void FloodFill(Bitmap bmp, int x, int y, Color col)
        {
            // Colours are compared as ARGB integers. Without this early return, filled pixels
            // would still match the start colour and keep being pushed, so the loop would never
            // end.
            int startfarbe = bmp.GetPixel(x, y).ToArgb();

            int fuellfarbe = col.ToArgb();
            if (startfarbe == fuellfarbe)
            {
                return;
            }

            int BreiteBitmap = bmp.Width;
            int HoeheBitmap = bmp.Height;

            // checked throws OverflowException if width times height does not fit in an int.
            int Flaeche = checked(BreiteBitmap * HoeheBitmap);

            // BitmapData-Objekt zaubern
            BitmapData BilddatenLocked = bmp.LockBits(new Rectangle(0, 0, BreiteBitmap, HoeheBitmap), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
            Stack<int> offset = new Stack<int>();
            // With 32 bits per pixel each row is exactly width*4 bytes, so the rows lie back to
            // back and pixel (x, y) sits at index x + y*width, e.g. (3, 2) in a 10-wide image is
            // 23.
            int[] ziel = new int[Flaeche];        // Bitmapdaten aus "BitmapData" in "ziel" kopieren
            Marshal.Copy(BilddatenLocked.Scan0, ziel, 0, Flaeche);
            int loc = x + y * BreiteBitmap;         // Ausgangspunkt
            ziel[loc] = fuellfarbe;                             // Ausgangspunkt optisch als gefärlbt markieren
            offset.Push(loc);                                  // Ausgangspunkt zur Verarbeitungsliste (push) anfügen

            // Each pixel is coloured before it is pushed, so it can never match again and is
            // pushed at most once; this keeps the stack at no more than Flaeche entries.
            do
            {
                loc = offset.Pop();       // aus Verarbeitungsliste (head) holen

                if (loc >= BreiteBitmap && ziel[loc - BreiteBitmap] == startfarbe)
                {
                    ziel[loc - BreiteBitmap] = fuellfarbe;
                    offset.Push(loc - BreiteBitmap);
                }
                if (loc + BreiteBitmap < Flaeche && ziel[loc + BreiteBitmap] == startfarbe)
                {
                    ziel[loc + BreiteBitmap] = fuellfarbe;
                    offset.Push(loc + BreiteBitmap);
                }
                // The column test stops wrap-around between rows: with width 10, loc 20 is in
                // column 0, so its left neighbour 19, the end of the row above, is skipped.
                if (loc % BreiteBitmap > 0 && ziel[loc - 1] == startfarbe)
                {
                    ziel[loc - 1] = fuellfarbe;
                    offset.Push(loc - 1);
                }
                if (loc % BreiteBitmap < BreiteBitmap - 1 && ziel[loc + 1] == startfarbe)
                {
                    ziel[loc + 1] = fuellfarbe;
                    offset.Push(loc + 1);
                }
            } while (offset.Count > 0);

            // im Zielbild werden alle gefüllten Flächen mit der neuen Farbe gefärbt
            Marshal.Copy(ziel, 0, BilddatenLocked.Scan0, ziel.Length);

            // The filled array was copied into the locked buffer just before, and unlocking
            // commits it to bmp.
            bmp.UnlockBits(BilddatenLocked);
        }
    }
}
