/*
 * Pairs an enum value with a display name looked up from resources, so list controls can show
 * localized text while code reads back the underlying value. The localized name is built lazily
 * from the type name given to the constructor, an underscore and the value's ToString, and is
 * cached after the first non-empty lookup. Three static searches scan an untyped array, skip
 * entries that are not wrappers of this enum type, and return the first match by English name,
 * localized name or value, or null.
 */
namespace Infragistics.Controls.Grids.Core.Dialogs
{
    using System;

    /// <summary>
    /// Helps us verify dialog input and output by wrapping enum values
    /// and localized names
    /// </summary>
    public class EnumWrapper<TEnum>
        where TEnum : struct
    {
        /// <summary>
        /// enumTypeName becomes the resource key prefix; for example, type name "Foo" with value
        /// Bar gives the key "Foo_Bar".
        /// </summary>
        internal EnumWrapper(TEnum enumValue, string enumTypeName)
        {
            this._enumValue = enumValue;
            this._enumTypeName = enumTypeName;
        }

        /// <summary>
        /// The string used to display items in many list boxes, etc.
        /// </summary>
        public override string ToString()
        {
            // Because ToString returns the localized name, list boxes bound to wrappers show that
            // text without a display member setting.
            return this.EnumValueNameLocalized;
        }

        /// <summary>
        /// Gets the enum value
        /// </summary>
        public TEnum EnumValue
        {
            get { return this._enumValue; }
        }

        /// <summary>
        /// Gets the string to display for the item's value
        /// </summary>
        public string EnumValueNameLocalized
        {
            get
            {
                // A null or empty result is not treated as cached, so a key that did not resolve
                // is looked up again on every read.
                if (string.IsNullOrEmpty(this._enumValueNameLocalized))
                {
                    string fullResourceName = this._enumTypeName + "_" + this.EnumNameValueNameEnglish;
                    this._enumValueNameLocalized = SpreadsheetUtilities.GetResourceString(null, fullResourceName);
                }

                return this._enumValueNameLocalized;
            }
        }
        /// <summary>
        /// Gets the English name of the enum
        /// </summary>
        internal string EnumNameValueNameEnglish
        {
            get
            {
                // Enum ToString gives the member name, but a value with no named member gives its
                // number, and that number then becomes part of the resource key.
                return this._enumValue.ToString();
            }
        }

        internal static EnumWrapper<TEnum> FindMatchingEnumEntryByEnglishName(System.Array enumWrapperArray, string englishNameToFind)
        {
            foreach (object entry in enumWrapperArray)
            {
                EnumWrapper<TEnum> checkEntry = entry as EnumWrapper<TEnum>;

                // String == is an ordinal, case-sensitive comparison.
                if (null != checkEntry && checkEntry.EnumNameValueNameEnglish == englishNameToFind)
                {
                    return checkEntry;
                }
            }

            return null;
        }

        internal static EnumWrapper<TEnum> FindMatchingEnumEntryByLocalizedName(System.Array enumWrapperArray, string localizedNameToFind)
        {
            foreach (object entry in enumWrapperArray)
            {
                EnumWrapper<TEnum> checkEntry = entry as EnumWrapper<TEnum>;

                // Reading EnumValueNameLocalized here may trigger a resource lookup for any entry
                // that has not been read yet.
                if (null != checkEntry && checkEntry.EnumValueNameLocalized == localizedNameToFind)
                {
                    return checkEntry;
                }
            }

            return null;
        }

        internal static EnumWrapper<TEnum> FindMatchingEnumEntryByValue(System.Array enumWrapperArray, TEnum valueToFind)
        {
            foreach (object entry in enumWrapperArray)
            {
                EnumWrapper<TEnum> checkEntry = entry as EnumWrapper<TEnum>;

                if (null != checkEntry)
                {
                    // Equals boxes valueToFind and matches only when both the enum type and the
                    // underlying value are equal.
                    if (checkEntry.EnumValue.Equals(valueToFind))
                    {
                        return checkEntry;
                    }
                }
            }

            return null;
        }

        #region Member_Variables

        private TEnum _enumValue;
        private string _enumTypeName;
        private string _enumValueNameLocalized;

        #endregion //Member_Variables
    }
}
