// Example of the processing host's part for 012: hands a stand-in IWelleLiaTools to
// FCTools.Initialize, then runs what a user script would do through FCTools.
// Usage: ProcessingHostExample.exe <image file> [output image]
using System;
using TORLATIX.WelleLia;

namespace ProcessingHostExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("usage: ProcessingHostExample.exe <image file> [output image]");
                return 2;
            }
            FCTools.Initialize(new HostTools(Console.Out));
            return Script(args[0], args.Length > 1 ? args[1] : "cropped.png");
        }

        // The user script: everything below goes through FCTools only.
        private static int Script(string imagePath, string outputPath)
        {
            IEditablePictureObject picture = FCTools.LoadImage(imagePath);
            FCTools.ShowMessage(string.Format("Loaded {0}: {1} x {2}", imagePath, picture.Width, picture.Height));
            string rect = FCTools.Rect(0, 0, picture.Width / 2, picture.Height / 2);
            picture.Crop(rect);
            picture.SaveAs(outputPath, Type.Missing);
            FCTools.ShowMessage(string.Format("Cropped to {0}: {1} x {2}, saved as {3}", rect, picture.Width, picture.Height, outputPath));
            if (!FCTools.IsModuleAllowedByLicense("TORLATIX", "ImageExport"))
            {
                FCTools.ShowMessage("Module ImageExport is not allowed by the licence.", true);
                return 1;
            }
            return 0;
        }
    }
}
