using System;
using System.IO;
using vdRegTLB;
using Xunit;

namespace vdRegTLB.Tests
{
    public class RegUtilTests
    {
        static string RunMain(params string[] args)
        {
            StringWriter output = new StringWriter();
            TextWriter old = RegUtil.SetConsoleWriter(output);
            try { typeof(RegUtil).Assembly.EntryPoint.Invoke(null, new object[] { args }); }
            finally { RegUtil.SetConsoleWriter(old); }
            return output.ToString();
        }

        [Fact]
        public void MainWithFewerThanTwoArgumentsReportsOverAllFailed()
        {
            Assert.Equal("OverAll Failed.", RunMain("-r").Trim());
        }

        [Fact]
        public void RegisterOfAMissingDllSearchesTheFoldersAndFails()
        {
            string output = RunMain("-r", "NoSuchLibrary.dll", Path.GetTempPath());
            Assert.Contains("FindFile NoSuchLibrary.tlb Failed", output);
            Assert.EndsWith("OverAll Failed.", output.Trim());
        }

        [Fact]
        public void FindFileTakesTheFirstFolderThatHoldsTheFileAndGivesNullWhenNoneDoes()
        {
            string first = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
            string second = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
            File.WriteAllText(Path.Combine(first, "Foo.tlb"), "");
            File.WriteAllText(Path.Combine(second, "Foo.tlb"), "");

            Assert.Equal(Path.Combine(second, "Foo.tlb"), RegUtil.FindFile("Foo.tlb", ";" + second + ";" + first));
            Assert.Null(RegUtil.FindFile("Bar.tlb", first + ";" + second));
        }
    }
}
