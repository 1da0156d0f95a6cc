/*
 * Converts between bool and WPF Visibility for bindings: true shows an element, and anything else,
 * including null or a non-bool value, collapses it.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Wix.Common.UI
{
    public class BooleanToVisibilityConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            bool? visible = value as bool?;

            return visible.HasValue && visible.Value ? Visibility.Visible : Visibility.Collapsed;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            Visibility? visibility = value as Visibility?;

            // Hidden and Collapsed both convert back to false.
            return visibility.HasValue && visibility.Value == Visibility.Visible;
        }
    }
}
