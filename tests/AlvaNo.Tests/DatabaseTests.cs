/*
 * Drives the project and position calls of the database interface and reads their results back
 * through Zennelia.DB's ProjectList and Project. Each test first calls Machine.Ready(), builds
 * EXCHANGE records for named projects in the test data path and checks each call only by the sign
 * of its result: above zero (or at least zero for Rename, Delete and the project's GetProperty) on
 * success, below zero when the call is refused.
 */
using System.IO;
using Xunit;
using Zennelia.API.DB;
using Zennelia.API.DB.Structs;

namespace AlvaNo.Tests
{
    /// <summary>
    /// The project list the start reads and the projects page works on, through Zennelia.DB and the
    /// database interface over the engine stand-in.
    /// </summary>
    public class DatabaseTests
    {
        /// <summary>
        /// Only the data path, project name and author are set; the position tests add ProgramName,
        /// TmpFile and PositionName to their own records.
        /// </summary>
        private static EXCHANGE NewProject(string name)
        {
            EXCHANGE exchange = new EXCHANGE();
            exchange.DataPath = Machine.DataPath;
            exchange.ProjectName = name;
            exchange.Author = "Tester";
            return exchange;
        }

        [Fact]
        public void NewProject_IsListedAtTheNextStart_AndItsNameOnlyOnce()
        {
            Machine.Ready();
            EXCHANGE north = NewProject("Datenbank Nord");
            try
            {
                Assert.True(Interface.Project.New(ref north) > 0);
                // The same EXCHANGE a second time must fail, because a project name may be
                // registered only once.
                Assert.True(Interface.Project.New(ref north) < 0);

                // A new ProjectList(null), not the one used so far, stands for the list read at
                // the next start.
                Zennelia.DB.ProjectList again = new Zennelia.DB.ProjectList(null);
                Zennelia.DB.Project project = again.ProjectFromName("Datenbank Nord");
                Assert.NotNull(project);
                Assert.Equal("Tester", project.Author);
                Assert.True(File.Exists(project.PathAndFile));
            }
            finally
            {
                // the list the main window's first run finds empty
                Interface.Project.Remove(ref north);
            }
        }

        [Fact]
        public void Position_ImportedRenamedCopiedAndDeleted()
        {
            Machine.Ready();
            EXCHANGE newEast = NewProject("Datenbank Ost"), newWest = NewProject("Datenbank West");
            Assert.True(Interface.Project.New(ref newEast) > 0);
            Assert.True(Interface.Project.New(ref newWest) > 0);
            Interface.Project.Remove(ref newEast);
            Interface.Project.Remove(ref newWest);

            // the demo backup's project database holds one position of the program Holzbalken
            string source = Path.Combine(Machine.Root, "demo.fldb");
            C1.C1Zip.C1ZipFile zip = new C1.C1Zip.C1ZipFile();
            // The path is relative, so the backup is looked for in the current directory; its
            // entry 0 becomes the source database.
            zip.Open("FL-Manager Beispiel.FLBAK");
            zip.Entries.Extract(0, source);
            zip.Close();

            EXCHANGE east = new EXCHANGE();
            east.DataPath = Machine.DataPath;
            east.ProjectName = "Datenbank Ost";
            east.ProgramName = Zennelia.Common.Shared.ProgramList[101].Name;
            east.TmpFile = source;
            east.PositionName = "Pos. 7";
            Assert.True(Interface.Position.Import(ref east) > 0);
            // The second import under "Pos. 7" is refused because the name is taken.
            Assert.True(Interface.Position.Import(ref east) < 0);   // the name is taken

            // The copy keeps every field of east and changes only the name, so Rename gets the old
            // and the new identity side by side.
            EXCHANGE renamed = new EXCHANGE(ref east);
            renamed.PositionName = "Pos. 8";
            Assert.True(Interface.Position.Rename(ref east, ref renamed) >= 0);

            EXCHANGE west = new EXCHANGE(ref renamed);
            west.ProjectName = "Datenbank West";
            Assert.True(Interface.Position.Copy(ref renamed, ref west) > 0);

            PositionRecord record = new PositionRecord();
            Assert.True(Interface.Position.GetProperty(ref west, ref record) > 0);
            Assert.Equal("Pos. 8", record.Extend.Name);

            // a creation time given to the position is written to its project
            ProjectRecord westRecord = new ProjectRecord();
            Assert.True(Interface.Project.GetProperty(ref west, ref westRecord) >= 0);
            System.DateTime created = new System.DateTime(2020, 3, 4, 5, 6, 7);
            // The time is set through the Zennelia.DB position objects and read back through the
            // interface, compared as Unix time.
            foreach (Zennelia.DB.Position position in new Zennelia.DB.Project(ref westRecord, Zennelia.Common.Shared.ProgramList).Positions.Values)
                position.CreateTime = created;
            Assert.True(Interface.Position.GetProperty(ref west, ref record) > 0);
            Assert.Equal(Interface.UnixTimeFromDateTime(created), record.Base.CreateTime);

            Assert.True(Interface.Position.Delete(ref renamed) >= 0);
            Assert.True(Interface.Position.GetProperty(ref renamed, ref record) < 0);
        }
    }
}
