/*
 * Evaluates typed arithmetic with DataTable.Compute and reports whether the result is a finite
 * number.
 */
using System;
using System.Data;
using System.Globalization;

namespace JALDERO.Forms.Tools
{
    /// <summary>Works out an arithmetic expression such as "2*(3+4,5)" typed into an input box.</summary>
    public class FLMathExpressionCalculator
    {
        private double m_Value;

        public double Value
        {
            get { return m_Value; }
        }

        public bool Evaluate(string Expression)
        {
            string sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            try
            {
                // Compute reads number literals with "." as the decimal point. The current
                // culture's separator is therefore replaced first, so "2*(3+4,5)" in a comma
                // culture becomes "2*(3+4.5)" and gives 15. An empty filter argument means no row
                // filter.
                object result = new DataTable().Compute(Expression.Replace(sep, "."), "");
                m_Value = Convert.ToDouble(result, CultureInfo.InvariantCulture);
                // NaN and infinite results return false, but they remain in Value.
                return !double.IsNaN(m_Value) && !double.IsInfinity(m_Value);
            }
            catch (Exception)
            {
                // Any parse or evaluation error gives false and resets Value to 0.
                m_Value = 0;
                return false;
            }
        }
    }
}
