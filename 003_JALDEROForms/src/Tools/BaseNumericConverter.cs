/*
 * Converts between a double held in a base unit and a display string scaled by DimFac, rounded to
 * DecimalDigits and suffixed with Unit. ConvertFrom removes the unit text, parses the number or,
 * if parsing throws, evaluates it as a math expression, then divides by DimFac; ConvertTo
 * multiplies by DimFac and formats. Subclasses fix the three properties in their constructor.
 */
using System;
using System.ComponentModel;
using System.Globalization;

namespace JALDERO.Forms.Tools
{
    public abstract class BaseNumericConverter:DoubleConverter
    {
        private int m_DecimalDigits;
        /// <summary>
        /// Display value equals stored value times this factor; zero makes ConvertFrom return 0
        /// instead of dividing.
        /// </summary>
        private double m_DimFac;
        private string m_Unit;
        private FLMathExpressionCalculator m_MathExpressionCalculator;

        public BaseNumericConverter() { }

        public int DecimalDigits
        {
            get
            {
                return m_DecimalDigits;
            }
            set
            {
                m_DecimalDigits = value;
            }
        }

        public double DimFac
        {
            get
            {
                return m_DimFac;
            }
            set
            {
                m_DimFac = value;
            }
        }

        public string Unit
        {
            get
            {
                return m_Unit;
            }
            set
            {
                m_Unit = value;
            }
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value.GetType() == typeof(string))
            {
                string strInputValue = value.ToString();
                // Every occurrence of the unit text is removed, leaving e.g. "150 " for "150
                // W/(m*K)", which still parses.
                if (strInputValue.Contains(m_Unit))
                {
                    strInputValue = strInputValue.Replace(m_Unit, "");
                }

                try
                {
                    double dVal = Convert.ToDouble(strInputValue);

                    // Example: "150" with DimFac 0.01 is stored as 150 / 0.01 = 15000.
                    if (m_DimFac != 0)
                    {
                        return dVal / m_DimFac;
                    }
                    else
                        return 0;

                }
                catch
                {
                    // A new calculator is made per failed parse; if it cannot evaluate the text
                    // either, the original conversion exception is rethrown.
                    m_MathExpressionCalculator =
                        new FLMathExpressionCalculator();
                    if (m_MathExpressionCalculator.Evaluate(strInputValue))
                        return m_DimFac != 0 ? m_MathExpressionCalculator.Value / m_DimFac : 0;
                    else
                        throw;
                }
            }
            else
                return "";
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                // Example: 15000 with DimFac 0.01 and 3 digits becomes "150.000" plus a space and
                // the unit.
                return ((double)value * m_DimFac).ToString(this.GetFormatString()) + " " + m_Unit;
            }
            else
                return "";
        }

        /// <summary>
        /// Builds one zero per decimal digit, e.g. 3 gives "0.000" and 0 gives "0".
        /// </summary>
        private string GetFormatString()
        {
            if (m_DecimalDigits == 0)
                return "0";

            string strFormat = "0.";
            for (int i = 1; i <= m_DecimalDigits; i++)
            {
                strFormat += "0";
            }

            return strFormat;
        }


    }
}
