// Stands in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6.Support),
// which is not to be had under Mono: the functions the suite's programs call, with VB6 behaviour.
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public enum FormShowConstants
    {
        Modeless = 0,
        Modal = 1
    }

    [StandardModule]
    public static class Support
    {
        private static double dpiX, dpiY;

        /// <summary>VB6 Format: numbers with the VB6 digit patterns ("0.000", "###,###,##0", "0.00 %", ...).</summary>
        public static string Format(object Expression, string Style = "")
        {
            // Takes only Expression and Style, where the library's Format also takes
            // first-day-of-week and first-week-of-year arguments; here numbers go through .NET
            // custom format strings in the current culture, and True and False first become -1 and
            // 0.
            if (Expression == null || Expression is DBNull)
                return "";
            if (string.IsNullOrEmpty(Style))
                return Conversions.ToString(Expression);
            if (Expression is bool)
                Expression = (bool)Expression ? -1 : 0;
            if (Expression is string)
            {
                double d;
                if (!double.TryParse((string)Expression, NumberStyles.Any, CultureInfo.CurrentCulture, out d))
                    return (string)Expression;
                Expression = d;
            }
            switch (Type.GetTypeCode(Expression.GetType()))
            {
                case TypeCode.Byte: case TypeCode.SByte: case TypeCode.Int16: case TypeCode.UInt16:
                case TypeCode.Int32: case TypeCode.UInt32: case TypeCode.Int64: case TypeCode.UInt64:
                case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal:
                    return ((IFormattable)Expression).ToString(Style, CultureInfo.CurrentCulture);
            }
            return Strings.Format(Expression, Style);
        }

        /// <summary>App.Path: the program's folder.</summary>
        public static string GetPath()
        {
            return Application.StartupPath;
        }

        /// <summary>App.EXEName: the program's file name without extension.</summary>
        public static string GetEXEName()
        {
            return Path.GetFileNameWithoutExtension(Application.ExecutablePath);
        }

        /// <summary>Form.Show modal/modeless, owned by OwnerForm.</summary>
        public static void ShowForm(Form Form, int Modal = 0, Form OwnerForm = null)
        {
            if (Modal == (int)FormShowConstants.Modal)
            {
                bool ownerEnabled = OwnerForm == null || OwnerForm.Enabled;
                Form.ShowDialog(OwnerForm);
                // A dialog that ends by hiding itself leaves its owner disabled under Mono; Windows enables it again.
                if (OwnerForm != null)
                    OwnerForm.Enabled = ownerEnabled;
            }
            else
            {
                if (OwnerForm != null && OwnerForm != Form)
                    Form.Owner = OwnerForm;
                Form.Show();
            }
        }

        public static Font FontChangeBold(Font CurrentFont, bool Bold)
        {
            FontStyle style = Bold ? CurrentFont.Style | FontStyle.Bold : CurrentFont.Style & ~FontStyle.Bold;
            return new Font(CurrentFont, style);
        }

        public static Font FontChangeSize(Font CurrentFont, decimal Size)
        {
            return new Font(CurrentFont.FontFamily, Convert.ToSingle(Size), CurrentFont.Style, GraphicsUnit.Point, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont);
        }

        private static void ReadDpi()
        {
            if (dpiX > 0) return;
            try
            {
                using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
                {
                    dpiX = g.DpiX;
                    dpiY = g.DpiY;
                }
            }
            catch (Exception)
            {
            }
            if (dpiX <= 0) dpiX = 96;
            if (dpiY <= 0) dpiY = 96;
        }

        public static double TwipsPerPixelX()
        {
            ReadDpi();
            return 1440.0 / dpiX;
        }

        public static double TwipsPerPixelY()
        {
            ReadDpi();
            return 1440.0 / dpiY;
        }

        public static double TwipsToPixelsX(double X)
        {
            return X / TwipsPerPixelX();
        }

        public static double TwipsToPixelsY(double Y)
        {
            return Y / TwipsPerPixelY();
        }

        public static double PixelsToTwipsX(double X)
        {
            return X * TwipsPerPixelX();
        }

        public static double PixelsToTwipsY(double Y)
        {
            return Y * TwipsPerPixelY();
        }

        /// <summary>The text of a list box item, as VB6's List(Index).</summary>
        public static string GetItemString(ListBox LB, int Index)
        {
            return LB.GetItemText(LB.Items[Index]);
        }
    }
}
