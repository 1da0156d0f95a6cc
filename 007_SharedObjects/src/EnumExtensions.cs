/*
 * Enum helpers: one parses names ignoring case, the other reads the text of a DescriptionAttribute
 * on an enum member.
 */
using System;

namespace Shared.Objects
{
    public static class EnumExtensions
    {
        public static T ParseEnum<T>(string value)
        {
            // Unlike ToEnum, failures are not caught, so an unknown name or a null value throws.
            return (T)Enum.Parse(typeof(T), value, true);
        }


        /// <summary>
        /// Gets the description.
        /// </summary>
        /// <param name="value">The value.</param>
        public static string GetDescription(this Enum value)
        {
            if (value == null)
            {
                throw new ArgumentNullException(nameof(value));
            }

            Type type = value.GetType();
            // GetName gives null for a value that matches no single member, such as combined
            // flags. The method then returns null, as it also does when the member has no
            // DescriptionAttribute.
            string name = Enum.GetName(type, value);
            if (name != null)
            {
                var field = type.GetField(name);
                if (field != null)
                {
                    if (Attribute.GetCustomAttribute(field,
                        typeof(System.ComponentModel.DescriptionAttribute)) is System.ComponentModel.DescriptionAttribute attr)
                    {
                        return attr.Description;
                    }
                }
            }

            return null;
        }
    }
}
