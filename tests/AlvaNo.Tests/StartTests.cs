/*
 * Checks two start steps of Configuration on a machine prepared by Machine.Ready: that
 * CheckLicense still returns true and leaves IsDemo set, and that CheckPath creates the temporary
 * folder named by the user's TmpPath. Each Machine.Answer is disposed by its using right after the
 * one call it wraps.
 */
using System.IO;
using AlvaNo.Common;
using Microsoft.Win32;
using Xunit;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The start (MainFrame's static constructor through AlvaNo.Common.Configuration): licence and
    /// the folder check.
    /// </summary>
    public class StartTests
    {
        [Fact]
        public void WithoutLicence_TheStartGoesOnAsDemo()
        {
            Machine.Ready();
            Configuration config = new Configuration();
            using (Machine.Answer(10, "OK"))
                Assert.True(config.CheckLicense(MainFrame.ProgramKey));
            Assert.True(config.IsDemo);
        }

        [Fact]
        public void MissingTempFolder_IsCreatedWhenTheUserSaysYes()
        {
            Machine.Ready();
            // The folder is built under Machine.Root with a trailing slash, in the same form as
            // the TmpPath value it replaces.
            string missing = Path.Combine(Machine.Root, "tmp-missing") + "/";
            // the user's TmpPath comes first (the start writes it there)
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Machine.Directories))
                key.SetValue("TmpPath", missing);
            try
            {
                using (Machine.Answer(10, "Ja", "Yes"))
                    Assert.True(new Configuration().CheckPath());
                Assert.True(Directory.Exists(missing));
            }
            finally
            {
                // Puts Machine.TmpPath back even when an assertion fails, so later tests don't
                // find the missing folder configured.
                using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Machine.Directories))
                    key.SetValue("TmpPath", Machine.TmpPath);
            }
        }
    }
}
