/*
 * Turns a double into display text and parses typed text back into the double. Every setter of
 * Value, DimFac or DecimalPlaces redraws the box through ShowValue. ValidateText runs only after
 * the user has typed; it parses the text, converts it back to base units and checks the range. If
 * any step fails, it reports an error through OnInputError and keeps the old Value.
 */
using System;
using System.Globalization;
using System.Windows.Forms;
using JALDERO.Forms.Tools;

namespace JALDERO.Forms.TextBox
{
    /// <summary>
    /// An input row for a number. The box shows Value*DimFac with DecimalPlaces decimals; typed text
    /// is read in the current culture (or as an expression where MathExpressionCalculation is set),
    /// divided by DimFac and kept within MinValue..MaxValue where MinValue &lt; MaxValue.
    /// </summary>
    public class FLTextBoxDouble : FLTextBox
    {
        private double m_Value;
        private double m_DimFac = 1;
        private byte m_DecimalPlaces = 2;

        public FLTextBoxDouble()
        {
            TextAlignment = HorizontalAlignment.Right;
            // The box shows "0.00" from the start, because Value is 0 and DecimalPlaces is 2.
            ShowValue();
        }

        public double Value
        {
            get { return m_Value; }
            set { m_Value = value; ShowValue(); }
        }

        public double DimFac
        {
            get { return m_DimFac; }
            set { m_DimFac = value; ShowValue(); }
        }

        public byte DecimalPlaces
        {
            get { return m_DecimalPlaces; }
            set { m_DecimalPlaces = value; ShowValue(); }
        }

        public double MinValue { get; set; }
        public double MaxValue { get; set; }
        public double Increment { get; set; }
        public bool MathExpressionCalculation { get; set; }

        private void ShowValue()
        {
            // Shows the value multiplied by DimFac and rounded to DecimalPlaces. With Value 0.5,
            // DimFac 100 and 2 places, the box shows "50.00".
            SetText((m_Value * m_DimFac).ToString("F" + m_DecimalPlaces, CultureInfo.CurrentCulture));
        }

        protected override bool ValidateText()
        {
            // Text the program displayed is not parsed again, so rounding in the display cannot
            // change Value. Value 0.123456 shown as "0.12" keeps its full precision.
            if (!Changed) return true;

            double input;
            if (!double.TryParse(Text, NumberStyles.Float, CultureInfo.CurrentCulture, out input))
            {
                FLMathExpressionCalculator calc = new FLMathExpressionCalculator();
                // The expression evaluator is used only as a fallback for text that is not a plain
                // number, and only when MathExpressionCalculation is on.
                if (!MathExpressionCalculation || !calc.Evaluate(Text))
                {
                    OnInputError("Ungültige Zahl: " + Text);
                    return false;
                }
                input = calc.Value;
            }
            double value = m_DimFac != 0 ? input / m_DimFac : input;
            // The range check runs only when MinValue < MaxValue, so the default of 0 and 0
            // accepts any value. With DimFac 100, MinValue 0.1 and MaxValue 1, typing "200" gives
            // 2, and the error names the limits 10 and 100 in display units.
            if (MinValue < MaxValue && (value < MinValue || value > MaxValue))
            {
                OnInputError(string.Format(CultureInfo.CurrentCulture, "Der Wert muss zwischen {0} und {1} liegen.",
                    MinValue * m_DimFac, MaxValue * m_DimFac));
                return false;
            }
            // The box keeps the text as typed and Changed stays true, so the next validation
            // parses it again.
            m_Value = value;
            return true;
        }
    }
}
