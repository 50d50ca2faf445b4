/*
 * Builds a culture from an existing LCID and replaces its currency format: the symbol becomes "$"
 * and follows the amount after a space, the group separator becomes an apostrophe, and there are
 * no decimals. Name, the three display names and Parent are overridden to return the given custom
 * name, a description built from it, and the base culture.
 */
namespace AlvaNo.Common
{
    using System.Globalization;

    /// <summary>
    /// Special Culture for fixed $ instead of currency.
    /// </summary>
    public class CustomCultureInfo : CultureInfo
    {
        private string _description;
        private string _name;
        private int _parent;

        public CustomCultureInfo(int lCID, string customName)
            : base(lCID)
        {
            _parent = lCID;
            _name = customName;
            _description = string.Format("Custom Culture ({0})", _name);

            System.Globalization.NumberFormatInfo numInfo;
            // The clone is edited and then assigned back, so all four currency settings take
            // effect in one replacement of NumberFormat.
            numInfo = (NumberFormatInfo)NumberFormat.Clone();

            // Pattern 3 is "n $". With a base culture that groups by three, 1234567 formatted with
            // "C" gives "1'234'567 $".
            numInfo.CurrencyPositivePattern = 3;
            numInfo.CurrencyGroupSeparator = "'";
            numInfo.CurrencySymbol = "$";
            numInfo.CurrencyDecimalDigits = 0;
            NumberFormat = numInfo;
        }

        public override string Name
        {
            get
            {
                return _name;
            }
        }

        public override CultureInfo Parent
        {
            get
            {
                // Each call builds a new CultureInfo, so two reads of Parent are not the same
                // instance.
                return new CultureInfo(_parent);
            }
        }

        public override string EnglishName
        {
            get
            {
                return _description;
            }
        }

        public override string NativeName
        {
            get
            {
                return _description;
            }
        }

        public override string DisplayName
        {
            get
            {
                return _description;
            }
        }
    }
}
