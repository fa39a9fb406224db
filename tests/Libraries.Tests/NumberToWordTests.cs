/*
 * Checks NTWC.GetWordOfNumber on whole numbers, on decimals under two cultures, and on zero,
 * negative and too-large input.
 */
using System.Text.RegularExpressions;
using Number_to_Word_Conversion;
using Xunit;

namespace Libraries.Tests
{
    public class NumberToWordTests
    {
        /// <summary>
        /// Runs of whitespace are collapsed to one space, and the result is trimmed and lowercased,
        /// so only the words themselves are compared.
        /// </summary>
        static string Words(double n) => Regex.Replace(new NTWC().GetWordOfNumber(n), @"\s+", " ").Trim().ToLowerInvariant();

        [Fact]
        public void WholeNumberIsSpelledFromMillionsToUnits()
        {
            // Each " and " is dropped, so the check holds whether or not the words include it.
            Assert.Equal("one million two hundred thirty four thousand five hundred sixty seven.", Words(1234567).Replace(" and ", " "));
        }

        [Fact]
        public void DecimalsAreSpelledAfterPointWithALeadingZeroKept()
        {
            Assert.Equal("five point zero five.", Words(5.05));
            Assert.Equal("twelve point five.", Words(12.5));

            // Under de-DE the decimal separator is a comma. The digits after the point must still
            // be spelled, with their leading zero. The thread's culture is put back in finally, so
            // later tests on the thread are unaffected.
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                Assert.Equal("five point zero five.", Words(5.05));
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void OutOfRangeAnswers()
        {
            var ntwc = new NTWC();
            Assert.Equal("Zero.", ntwc.GetWordOfNumber(0));
            // A negative number and 1e12 both give a single space rather than words.
            Assert.Equal(" ", ntwc.GetWordOfNumber(-3));
            Assert.Equal(" ", ntwc.GetWordOfNumber(1e12));
        }
    }
}
