/*
 * Checks that the provider copies the two survey databases to the folder named by
 * LIFESPAN_DEVICE_FOLDER and back again, and that it throws while that variable is unset.
 */
using System;
using System.IO;
using Lifespan.Data_Access_Objects;
using Xunit;

namespace LifespanTests
{
    public class LifesurveyTests
    {
        [Fact]
        public void SurveyDatabasesGoToTheDeviceAndComeBack()
        {
            string root = Path.Combine(Path.GetTempPath(), "lifesurvey-" + Guid.NewGuid().ToString("N"));
            string local = Path.Combine(root, "local"), device = Path.Combine(root, "device");
            Directory.CreateDirectory(local);
            Directory.CreateDirectory(device);
            // The fixed seed 3 makes the 100000 random bytes the same on every run, so a
            // byte-for-byte comparison proves the copy.
            byte[] surveys = new byte[100000], epc = new byte[10];
            new Random(3).NextBytes(surveys);
            File.WriteAllBytes(Path.Combine(local, "surveys.sdf"), surveys);
            File.WriteAllBytes(Path.Combine(local, "lsEPC.sdf"), epc);
            LifesurveyDataProvider provider = new LifesurveyDataProvider { LocalPath = local, DevicePath = @"\Lifesurvey" };
            try
            {
                // With the variable unset, the copy must throw exactly Exception; Assert.Throws
                // does not accept derived types.
                Environment.SetEnvironmentVariable("LIFESPAN_DEVICE_FOLDER", null);
                Assert.Throws<Exception>(() => provider.CopySDFDatabasesToDevice());

                Environment.SetEnvironmentVariable("LIFESPAN_DEVICE_FOLDER", device);
                provider.CopySDFDatabasesToDevice();
                // DevicePath "\Lifesurvey" ends up as a Lifesurvey subfolder of the device folder.
                Assert.Equal(surveys, File.ReadAllBytes(Path.Combine(device, "Lifesurvey", "surveys.sdf")));
                Assert.Equal(epc, File.ReadAllBytes(Path.Combine(device, "Lifesurvey", "lsEPC.sdf")));

                // The local file is deleted first, so its presence afterwards can only come from
                // the copy back.
                File.Delete(Path.Combine(local, "surveys.sdf"));
                // With CopyRdSAP false, only surveys.sdf is checked on the way back.
                provider.CopyRdSAP = false;
                provider.CopySDFDatabasesFromDevice();
                Assert.Equal(surveys, File.ReadAllBytes(Path.Combine(local, "surveys.sdf")));
            }
            finally
            {
                // Runs even if an assertion fails, so later tests start with the variable unset
                // and the folder gone.
                Environment.SetEnvironmentVariable("LIFESPAN_DEVICE_FOLDER", null);
                Directory.Delete(root, true);
            }
        }
    }
}
