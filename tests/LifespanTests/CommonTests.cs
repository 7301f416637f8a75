/*
 * Unit tests fix the behaviour of the shared helpers: SQL literal escaping and date formatting,
 * the message that DataAccessException builds, ConvertAdapter's lenient conversions, and Validator
 * with its ValidationRule checks. Each test calls a helper directly with fixed inputs and no
 * database. The one test that changes the thread culture puts it back in a finally block.
 */
using System;
using Lifespan.Common;
using Lifespan.Common.Validation;
using Xunit;

namespace LifespanTests
{
    public class SqlHelpersTests
    {
        [Fact]
        public void SafeSqlLiteralDoublesQuotesAndTurnsNullIntoEmpty()
        {
            // A single quote is doubled, so the apostrophe in the sample name stays inside one
            // quoted SQL value. Null comes back as an empty string.
            Assert.Equal("O''Brien", SqlHelpers.SafeSqlLiteral("O'Brien"));
            Assert.Equal("", SqlHelpers.SafeSqlLiteral(null));
        }

        [Fact]
        public void SafeSqlLikeClauseLiteralEscapesBracketBeforeWildcards()
        {
            // Tracing "50%_a[b'": the bracket becomes "[[]", "%" becomes "[%]", "_" becomes "[_]"
            // and the quote is doubled. The expected text shows "[%]" rather than "[[]%]", which
            // is why the bracket has to be escaped before the wildcards get their brackets.
            Assert.Equal("50[%][_]a[[]b''", SqlHelpers.SafeSqlLikeClauseLiteral("50%_a[b'"));
        }

        [Fact]
        public void ConvertDateSqlStringGivesNullForBlankAndStyle103Otherwise()
        {
            // Blank text and a null DateTime? both give the bare keyword NULL, with no quotes.
            // Date text is passed through unchanged inside convert to smalldatetime with style
            // 103, which is day first.
            Assert.Equal("NULL", SqlHelpers.ConvertDateSqlString(""));
            Assert.Equal("NULL", SqlHelpers.ConvertDateSqlString((DateTime?)null));
            Assert.Equal("convert(smalldatetime, '01/02/2010', 103)", SqlHelpers.ConvertDateSqlString("01/02/2010"));
        }

        [Fact]
        public void ConvertDateSqlStringWritesTheDayFirstWhateverTheCulture()
        {
            // en-US would write the month first, so switching to it shows that the DateTime
            // overload still writes the day first. For example, 25 December 13:05 becomes
            // '25/12/2010 13:05:00', typed datetime rather than smalldatetime. The finally block
            // restores the earlier culture for later tests on this thread.
            System.Globalization.CultureInfo culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("en-US");
            try { Assert.Equal("convert(datetime, '25/12/2010 13:05:00', 103)", SqlHelpers.ConvertDateSqlString(new DateTime(2010, 12, 25, 13, 5, 0))); }
            finally { System.Threading.Thread.CurrentThread.CurrentCulture = culture; }
        }
    }

    public class DataAccessExceptionTests
    {
        [Fact]
        public void MessageWithoutAnInnerExceptionStillGivesTheSql()
        {
            // With no inner exception, the message still carries the Inner Exception heading with
            // empty quotes, then the SQL in quotes. The first break is a literal \r\n and the
            // second is Environment.NewLine.
            Assert.Equal("Inner Exception: \"\"\r\nSQL Print:" + Environment.NewLine + "\"select 1\"", new DataAccessException("select 1").Message);
        }
    }

    public class ConvertAdapterTests
    {
        [Fact]
        public void ToBooleanTakesNonzeroIntegersAndWordsOnly()
        {
            // Any nonzero integer is true, negative ones included, and the word True parses. Zero,
            // other text and null all give false and do not throw.
            Assert.True(ConvertAdapter.ToBoolean("-1"));
            Assert.True(ConvertAdapter.ToBoolean("7"));
            Assert.True(ConvertAdapter.ToBoolean("True"));
            Assert.False(ConvertAdapter.ToBoolean("0"));
            Assert.False(ConvertAdapter.ToBoolean("abc"));
            Assert.False(ConvertAdapter.ToBoolean(null));
        }

        [Fact]
        public void NumbersFallBackToZeroOnBadInput()
        {
            // Text that will not parse, a negative value for the unsigned type and DBNull each
            // give zero. A boxed int converts directly to a long.
            Assert.Equal(0, ConvertAdapter.ToInt32("12a"));
            Assert.Equal(0u, ConvertAdapter.ToUint("-5"));
            Assert.Equal(0.0, ConvertAdapter.ToDouble(DBNull.Value));
            Assert.Equal(42L, ConvertAdapter.ToInt64(42));
        }

        [Fact]
        public void NullableConversionsKeepEmptyAsNull()
        {
            // Empty text and null both map to null rather than to a default value.
            Assert.Null(ConvertAdapter.ToNullableDateTime(""));
            Assert.Null(ConvertAdapter.ToNullableBoolean(null));
            Assert.True(ConvertAdapter.ToNullableBoolean("true"));
        }

        [Fact]
        public void YesNoIsExactAndToByteArrayGivesEmptyForOtherValues()
        {
            // A round trip through BooleanToYesNo gives true back, but lowercase "yes" gives
            // false, so the match is exact. DBNull gives an empty array rather than null.
            Assert.True(ConvertAdapter.YesNoToBoolean(ConvertAdapter.BooleanToYesNo(true)));
            Assert.False(ConvertAdapter.YesNoToBoolean("yes"));
            Assert.Empty(ConvertAdapter.ToByteArray(DBNull.Value));
        }
    }

    public class ValidatorTests
    {
        [Fact]
        public void ValidatorCollectsOneLinePerFailingRule()
        {
            // Of the three rules, the empty required Name and the non-integer Count fail, and the
            // valid Email passes. Each failing rule adds one line in the order it was added. Trim
            // removes the trailing newline before the split, which leaves two lines.
            var validator = new Validator();
            validator.AddRule(new ValidationRule("", true, InputType.FreeText, "Name", 10));
            validator.AddRule(new ValidationRule("12x", false, InputType.Integer, "Count", 5));
            validator.AddRule(new ValidationRule("a@b.com", true, InputType.EmailAddress, "Email", 50));
            Assert.False(validator.Validate());
            string[] lines = validator.ValidationMessage.ToString().Trim().Split('\n');
            Assert.Equal(2, lines.Length);
            Assert.StartsWith("Invalid Name (should be Free Text", lines[0]);
            Assert.StartsWith("Invalid Count (should be Whole Number", lines[1]);
        }

        [Theory]
        [InlineData("abc123", InputType.Alphanumeric, true)]
        [InlineData("abc 123", InputType.Alphanumeric, false)]
        [InlineData("-12", InputType.Integer, true)]
        [InlineData("-12", InputType.PositiveInteger, false)]
        [InlineData("3.5", InputType.Numeric, true)]
        [InlineData(".5", InputType.Numeric, false)]
        [InlineData("False", InputType.Boolean, true)]
        [InlineData("yes", InputType.Boolean, false)]
        public void RuleChecksTheValueAgainstItsType(string value, InputType type, bool valid)
        {
            // Alphanumeric refuses a space, PositiveInteger refuses a minus sign, Numeric needs a
            // digit before the point, and Boolean accepts "False" but not "yes".
            Assert.Equal(valid, new ValidationRule(value, false, type, "Field", 20).IsValid());
        }

        [Fact]
        public void LengthIsCheckedEvenForOptionalFieldsAndEmptyOptionalPasses()
        {
            // Six characters fail a maximum length of 5 even on an optional rule, while a null
            // optional value passes without any type check.
            Assert.False(new ValidationRule("abcdef", false, InputType.FreeText, "F", 5).IsValid());
            Assert.True(new ValidationRule(null, false, InputType.Integer, "F", 5).IsValid());
        }
    }
}
