/*
 * Spells a double from 0.01 up to, but not including, one trillion as English words, with a
 * capital first letter and a closing full stop; zero gives "Zero." GetWordOfNumber cuts the value
 * to a long and asks each Get* helper for its share of the digits, then joins the parts with
 * spaces; null parts become empty text in the concatenation. Each helper reads the number's
 * decimal string, picking digits by their distance from the end. GetThousands, GetMillions and
 * GetBillions call GetHundreds, GetTens and GetUnits for their own three-digit group. Up to two
 * fractional digits are read from the invariant-culture string and spoken as a number after
 * "point".
 */
using System;

namespace Number_to_Word_Conversion
{
    public class NTWC
    {
        /// <summary>
        /// Indexed directly by any value from 0 to 19; index 0 is empty, so a zero digit or group
        /// adds no word.
        /// </summary>
        private string[] units =
{
"", "one", "two", "three", "four", "five", "six", "seven",
"eight", "nine", "ten", "eleven", "twelve",
"thirteen", "fourteen", "fifteen", "sixteen", "seventeen", "eighteen",
"nineteen"
};
        /// <summary>
        /// Indexed by a tens digit; GetTens only reads it when the last two digits are at least 20,
        /// so the index there is 2 to 9.
        /// </summary>
        private string[] Tens =
{
"", "ten", "twenty", "thirty", "forty", "fifty", "sixty",
"seventy", "eighty", "ninety"
};

        public NTWC()
        {

        }
        public string GetWordOfNumber(double Number)
        {
            string res = null;

            // Values below 0.01, values at or above one trillion, and NaN all fail this test,
            // since every comparison with NaN is false. Of these, only exact zero gets a word; the
            // rest return a single space.
            if (!(Number >= 0.01) | !(Number < 1000000000000))
            {
                if (Number == 0)
                    return "Zero.";
                else
                    return " ";
            }
            else
            {
                // The cast truncates toward zero, so 12.75 gives n = 12 for the whole-number
                // words.
                long n = (long)Number;
                if (Number >= 0.01)
                {
                    // Fractions under 0.009 are dropped, so 3.004 reads as "Three."
                    if (Number - n >= 0.009)
                    {
                        string decimalDigits = Number.ToString(System.Globalization.CultureInfo.InvariantCulture).Substring(Number.ToString(System.Globalization.CultureInfo.InvariantCulture).IndexOf(".") + 1);
                        int decimalValue;
                        // One or two decimal digits are parsed whole, and longer tails are cut to
                        // their first two digits. The text comes from the invariant-culture
                        // Number.ToString() and is split at ".".
                        if (decimalDigits.Trim().Length < 3)
                        {
                            // A single digit keeps its own value, so 2.5 reads "point five", not
                            // "point fifty".
                            decimalValue = Convert.ToInt32(Number.ToString(System.Globalization.CultureInfo.InvariantCulture).Substring(Number.ToString(System.Globalization.CultureInfo.InvariantCulture).IndexOf(".") + 1));
                        }
                        else
                        {
                            // 3.456 gives "456", which is cut to "45", so decimalValue is 45 and
                            // reads "forty five".
                            decimalValue = Convert.ToInt32(Number.ToString(System.Globalization.CultureInfo.InvariantCulture).Substring(Number.ToString(System.Globalization.CultureInfo.InvariantCulture).IndexOf(".") + 1, 2));
                        }

                        // Empty digit groups add null or empty words, so the joined string can
                        // hold runs of spaces; only its ends are trimmed later. GetTens plus
                        // GetUnits covers any fraction from 0 to 99.
                        string InWords = GetBillions(n) + " " + GetMillions(n) + " " + GetThousands(n) + " " + GetHundreds(n) + " " + GetTens(n) + " " + GetUnits(n); string decimalWords = GetTens(decimalValue) + " " + GetUnits(decimalValue);

                        // A leading zero in the decimals is dropped when they are parsed to
                        // decimalValue, so it is spelt out here. For example, 5.05 gives
                        // decimalValue 5, which reads "point zero five".
                        if (decimalDigits.Substring(0, 1) == "0")
                        {
                            res = InWords + " point zero " + decimalWords;
                        }
                        else
                        {
                            res = InWords + " point " + decimalWords;
                        }
                    }
                    else
                    {
                        // These are the same whole-number words as above, used when the fraction
                        // is ignored.
                        res = GetBillions(n) + " " + GetMillions(n) + " " + GetThousands(n) + " " + GetHundreds(n) + " " + GetTens(n) + " " + GetUnits(n);
                    }
                }
                // Trims the outer spaces, upper-cases the first letter and appends a full stop.
                // When n is 0, as in 0.5, GetUnits gives an empty word and the text starts at
                // "point", giving "Point five."
                res = res.Trim().Substring(0, 1).ToUpper() + res.Trim().Remove(0, 1) + ".";
            }
            return res;
        }
        /// <summary>
        /// Returns the word for the last two digits when they are below 20, and otherwise the word
        /// for the last digit alone: 113 gives "thirteen", 145 gives "five", and 100 gives the
        /// empty word.
        /// </summary>
        private string GetUnits(long num)
        {
            string s = num.ToString().Trim();
            string res = null;
            if (s.Length > 0)
            {
                if (s.Length == 1)
                {
                    res = units[num];
                }
                else
                {
                    if (s.Length >= 2)
                    {
                        if (Convert.ToInt16(s.Substring(s.Length - 2, 2)) < 20)
                        {
                            res = units[Convert.ToInt16(s.Substring(s.Length - 2, 2))];
                        }
                        else
                        {
                            res = units[Convert.ToInt16(s.Substring(s.Length - 1, 1))];
                        }
                    }
                }
            }

            return res;
        }
        /// <summary>
        /// Returns the tens word only when the last two digits are 20 or more; for example, 145
        /// gives "forty". Teens and smaller values return null and are left to GetUnits.
        /// </summary>
        private string GetTens(long num)
        {
            {
                string s = num.ToString().Trim();
                string res = null;
                if (s.Length > 1)
                {
                    if (Convert.ToInt16(s.Substring(s.Length - 2, 2)) >= 20)
                    {
                        res = Tens[Convert.ToInt16(s.Substring(s.Length - 2, 1))];
                    }
                }

                return res;
            }
        }
        /// <summary>
        /// Looks at the last three digits: 1250 gives "two hundred ", while 1050 gives null because
        /// "050" is under 100.
        /// </summary>
        private string GetHundreds(long num)
        {
            string s = num.ToString().Trim();
            string res = null;
            if (s.Length >= 3)
            {
                if (Convert.ToInt16(s.Substring(s.Length - 3, 3)) >= 100)
                    res = units[Convert.ToInt16(s.Substring(s.Length - 3, 1))] + " hundred ";
            }
            return res;
        }
        /// <summary>
        /// The branch is picked by digit count: exactly four digits, exactly five, or six and more.
        /// In the last case the thousands group is the three digits before the final three. Numbers
        /// below 1000 give null.
        /// </summary>
        private string GetThousands(long num)
        {
            string s = num.ToString().Trim();
            string res = null;

            if (s.Length >= 4 && num < 10000)
            {
                if (Convert.ToUInt64(s.Substring(s.Length - 4, 4)) >= 1000)
                {
                    if (Convert.ToUInt64(s.Substring(s.Length - 4, 1)) != 0)
                    {
                        res = units[Convert.ToUInt64(s.Substring(s.Length - 4, 1))] + " thousand ";
                    }
                }
            }
            else
            {
                if (s.Length >= 5 && num < 100000)
                {
                    // For five digits, a leading pair under 20 is a single units entry; for
                    // example, 15000 gives "fifteen thousand ".
                    if (Convert.ToUInt64(s.Substring(s.Length - 5, 5)) >= 10000 && Convert.ToUInt64(s.Substring(s.Length - 5, 2)) < 20)
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 5, 2)) != 0)
                        {
                            res = units[Convert.ToUInt64(s.Substring(s.Length - 5, 2))] + " thousand ";
                        }
                    }
                    else
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 5, 5)) >= 10000 && Convert.ToUInt64(s.Substring(s.Length - 5, 2)) >= 20)
                        {
                            // 45000 gives GetTens(45), "forty", and GetUnits(5), "five", followed
                            // by " thousand ".
                            res = GetTens(Convert.ToInt32(s.Substring(s.Length - 5, 2))) + " " + GetUnits(Convert.ToInt32(s.Substring(s.Length - 4, 1))) + " thousand ";
                        }
                    }
                }
                else
                {
                    if (s.Length >= 6)
                    {
                        // 1,234,567 takes the group 234: "two hundred ", then GetTens(34),
                        // "thirty", and GetUnits(34), "four". A group of 000 adds nothing, so
                        // 1,000,000 has no thousands words.
                        if (Convert.ToInt64(s.Substring(s.Length - 6, 3)) > 0)
                        {
                            res = GetHundreds(Convert.ToInt32(s.Substring(s.Length - 6, 3))) + " " + GetTens(Convert.ToInt32(s.Substring(s.Length - 5, 2))) + " " + GetUnits(Convert.ToInt32(s.Substring(s.Length - 5, 2))) + " thousand ";
                        }
                    }
                }
            }

            return res;
        }
        /// <summary>
        /// Follows the GetThousands pattern three places higher: seven digits, eight digits, or
        /// nine and more, where the last case uses the three digits before the final six.
        /// </summary>
        private string GetMillions(long num)
        {
            string s = num.ToString().Trim();
            string res = null;

            if (s.Length >= 7 && num < 10000000)
            {
                if (Convert.ToUInt64(s.Substring(s.Length - 7, 7)) >= 1000000)
                {
                    if (Convert.ToUInt64(s.Substring(s.Length - 7, 1)) != 0)
                    {
                        res = units[Convert.ToUInt64(s.Substring(s.Length - 7, 1))] + " million ";
                    }
                }
            }
            else
            {
                if (s.Length >= 8 && num < 100000000)
                {
                    if (Convert.ToUInt64(s.Substring(s.Length - 8, 8)) >= 10000000 && Convert.ToUInt64(s.Substring(s.Length - 8, 2)) < 20)
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 8, 2)) != 0)
                        {
                            res = units[Convert.ToUInt64(s.Substring(s.Length - 8, 2))] + " million ";
                        }
                    }
                    else
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 8, 8)) >= 10000000 && Convert.ToUInt64(s.Substring(s.Length - 8, 2)) >= 20)
                        {
                            // 45,000,000 gives "forty", then "five" from the second digit, then "
                            // million ".
                            res = GetTens(Convert.ToInt64(s.Substring(s.Length - 8, 2))) + " " + GetUnits(Convert.ToInt64(s.Substring(s.Length - 7, 1))) + " million ";
                        }
                    }
                }
                else
                {
                    if (s.Length >= 9)
                    {
                        if (Convert.ToInt64(s.Substring(s.Length - 9, 3)) > 0)
                        {
                            // 123,456,789 gives "one hundred twenty three million ".
                            res = GetHundreds(Convert.ToInt64(s.Substring(s.Length - 9, 3))) + " " + GetTens(Convert.ToInt64(s.Substring(s.Length - 8, 2))) + " " + GetUnits(Convert.ToInt64(s.Substring(s.Length - 8, 2))) + " million ";
                        }
                    }
                }

            }

            return res;
        }
        /// <summary>
        /// Follows the same pattern for ten, eleven and twelve digits; the caller only passes
        /// values below one trillion, so twelve digits is the most.
        /// </summary>
        private string GetBillions(long num)
        {
            string s = num.ToString().Trim();
            string res = null;

            if (s.Length >= 10 && num < 10000000000)
            {
                if (Convert.ToUInt64(s.Substring(s.Length - 10, 10)) >= 1000000000)
                {
                    if (Convert.ToUInt64(s.Substring(s.Length - 10, 1)) != 0)
                    {
                        res = units[Convert.ToUInt64(s.Substring(s.Length - 10, 1))] + " billion ";
                    }
                }
            }
            else
            {
                if (s.Length >= 11 && num < 100000000000)
                {
                    if (Convert.ToUInt64(s.Substring(s.Length - 11, 11)) >= 10000000000 && Convert.ToUInt64(s.Substring(s.Length - 11, 2)) < 20)
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 11, 2)) != 0)
                        {
                            res = units[Convert.ToUInt64(s.Substring(s.Length - 11, 2))] + " billion ";
                        }
                    }
                    else
                    {
                        if (Convert.ToUInt64(s.Substring(s.Length - 11, 11)) >= 10000000000 && Convert.ToUInt64(s.Substring(s.Length - 11, 2)) >= 20)
                        {
                            // The whole pair can go to GetUnits because, for a pair of 20 or more,
                            // it takes the last digit: 45 gives "five".
                            res = GetTens(Convert.ToInt64(s.Substring(s.Length - 11, 2))) + " " + GetUnits(Convert.ToInt64(s.Substring(s.Length - 11, 2))) + " billion ";
                        }
                    }
                }
                else
                {
                    if (s.Length >= 12)
                    {
                        // Every twelve-digit positive number passes this test.
                        if (Convert.ToInt64(s.Substring(s.Length - 12, 12)) >= 100000000000)
                        {
                            res = GetHundreds(Convert.ToInt64(s.Substring(s.Length - 12, 3))) + " " + GetTens(Convert.ToInt64(s.Substring(s.Length - 11, 2))) + " " + GetUnits(Convert.ToInt64(s.Substring(s.Length - 11, 2))) + " billion ";
                        }
                    }
                }

            }

            return res;
        }
    }
}
