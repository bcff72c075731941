using OpenVDF;
using Xunit;

namespace OpenVDF.Tests
{
    public class ObjectCodeTests
    {
        [Fact]
        public void CodesAreNumberedFromOneWithAttribDefSharingAttrib()
        {
            Assert.Equal(1, (int)ObjectCode.COD_ARC);
            Assert.Equal(ObjectCode.COD_ATTRIB, ObjectCode.COD_ATTRIBDEF);
            Assert.Equal(3, (int)ObjectCode.COD_BLOCK);
            Assert.Equal(22, (int)ObjectCode.COD_LAYOUT);
            Assert.Equal(100, (int)ObjectCode.COD_UNKNOWN);
        }
    }
}
