using vdScrollableControl;
using Xunit;

namespace vdScrollableControl.Tests
{
    public class DumpTests
    {
        [Fact]
        public void StartUpStaysTrueWhenSetFalse()
        {
            Dump.StartUp = false;
            Assert.True(Dump.StartUp);
        }
    }
}
