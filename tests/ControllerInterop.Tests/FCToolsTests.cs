/*
 * Checks that calls made through the static FCTools facade reach the host object handed to it.
 * EnsureHost installs one HostTools, which writes into the shared Log, the first time any test
 * here runs. Both tests then use that same host, so they check the growing log with Contains
 * instead of equality. The second test depends on the host already being set in order to check
 * that a further Initialize is refused.
 */
using System;
using System.Drawing;
using System.IO;
using ProcessingHostExample;
using TORLATIX.WelleLia;
using Xunit;

public class FCToolsTests
{
    private static readonly StringWriter Log = new StringWriter();
    private static readonly object Gate = new object();
    private static bool initialized;

    // FCTools is process-wide and one-shot: the host is handed in once for all tests here.
    private static void EnsureHost()
    {
        // The flag under the lock lets the one real Initialize run only once per process,
        // whichever test comes first; a repeat would throw NotSupportedException, as the second
        // test shows.
        lock (Gate)
        {
            if (initialized) return;
            FCTools.Initialize(null); // null leaves it uninitialized
            FCTools.Initialize(new HostTools(Log));
            initialized = true;
        }
    }

    [Fact]
    public void ScriptCallsReachTheHost()
    {
        EnsureHost();
        string image = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bmp");
        using (var bmp = new Bitmap(40, 30)) bmp.Save(image);
        IEditablePictureObject picture = FCTools.LoadImage(image);
        picture.Crop(FCTools.Rect(0, 0, 20, 15));
        FCTools.ShowMessage("size " + picture.Width + "x" + picture.Height);
        FCTools.ShowMessage("refused", true);
        Assert.Contains("size 20x15", Log.ToString());
        Assert.Contains("ERROR: refused", Log.ToString());
        Assert.False(FCTools.IsModuleAllowedByLicense("TORLATIX", "ImageExport"));
        File.Delete(image);
    }

    [Fact]
    public void SecondInitializeThrowsAndKeepsTheFirstHost()
    {
        EnsureHost();
        var other = new StringWriter();
        Assert.Throws<NotSupportedException>(() => FCTools.Initialize(new HostTools(other)));
        FCTools.ShowMessage("still first");
        Assert.Contains("still first", Log.ToString());
        // The refused host's writer must stay empty, which shows the message went only to the
        // first host.
        Assert.Equal("", other.ToString());
    }
}
