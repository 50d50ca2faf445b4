/*
 * Sets a converter to show values times 0.01 with three decimals and a W/(m*K) suffix.
 */
namespace JALDERO.Forms.Tools
{
    public class LambdaConverter:BaseNumericConverter
    {
        public LambdaConverter()
        {
            this.DecimalDigits = 3;
            this.DimFac = 0.01;
            this.Unit = "W/(m*K)";
        }
    }
}
