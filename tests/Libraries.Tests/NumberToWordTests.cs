using Number_to_Word_Conversion;
using Xunit;

namespace Libraries.Tests
{
    public class NumberToWordTests
    {
        [Fact]
        public void OutOfRangeAnswers()
        {
            var ntwc = new NTWC();
            Assert.Equal("Zero.", ntwc.GetWordOfNumber(0));
            Assert.Equal(" ", ntwc.GetWordOfNumber(-3));
            Assert.Equal(" ", ntwc.GetWordOfNumber(1e12));
        }
    }
}
