/*
 * Holds the editable state of a font dialog for a spreadsheet cell and reports each change through
 * INotifyPropertyChanged. The constructor loads an Excel font description into view-model
 * properties while an initialization flag turns off change tracking and lets the tri-state flags
 * stay null. It then decides once whether the values match the workbook's Normal style font. After
 * that, each setter raises PropertyChanged only on a real change, and the internal handler records
 * the property name and either re-checks the Normal font match or, when IsNormalFont turns true,
 * copies the Normal font back into the properties. UpdateFontPreviewCellFontInfo turns the
 * selections back into Excel font settings on a worksheet cell, and DialogFontStyleInfo pairs each
 * style value with localized display text.
 */
using System;
using System.Windows.Media;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using Infragistics.Documents.Excel;
using System.Windows;

namespace Infragistics.Controls.Grids.Core.Dialogs
{
    /// <summary>
    /// Setters raise PropertyChanged only when the stored value changes, and RaisePropertyChanged
    /// runs the internal handler before notifying listeners, so ModifiedProperties and IsNormalFont
    /// are already updated when a subscriber reads them.
    /// </summary>
    internal class FontControlViewModel : INotifyPropertyChanged
    {
        #region Member Variables

            /// <summary>
            /// Supplies the font name and size lists; the constructor rejects null, so the lazy
            /// FontNames and FontSizes getters use it without a check of their own.
            /// </summary>
            ISpreadsheetDialogServicesManager _dialogServicesManager;

            /// <summary>
            /// Both lists are filled on first read from the fonts service and the same instances
            /// are returned on every later read.
            /// </summary>
            List<int> _fontSizes;
            List<string> _fontNames;
            /// <summary>
            /// Built lazily by the FontStyles getter with four entries; the constructor and the
            /// Normal font reset both pick SelectedFontStyle from this list, so a selection made by
            /// this class is one of these instances or null.
            /// </summary>
            List<DialogFontStyleInfo> _fontStyles;            

            /// <summary>
            /// Whether the selections match the workbook's Normal style font; EvaluateIsNormalFont
            /// writes it, and a change to true starts the reset in OnPropertyChanged.
            /// </summary>
            bool _isNormalFont;            
            string _selectedFontName;            
            int _selectedFontSize;            
            DialogFontStyleInfo _selectedFontStyle;            
            FontUnderlineStyle _selectedFontUnderlineStyle;            
            WorkbookColorInfo _selectedFontColorInfo;           
            /// <summary>
            /// Tri-state flags where null means unresolved; a null only survives from the
            /// constructor, because NormalizeNullableBoolSetting turns a later null into false.
            /// </summary>
            bool? _subscript;            
            bool? _superscript;            
            bool? _strikeout;
            /// <summary>
            /// Set while OnPropertyChanged copies the Normal font into the properties, so those
            /// nested changes neither re-run EvaluateIsNormalFont nor start a second reset.
            /// </summary>
            bool _ignoreIsNormalFontPropChange = false;
            /// <summary>
            /// True only inside the constructor; it makes OnPropertyChanged return at once and lets
            /// the tri-state flags keep a null value.
            /// </summary>
            bool _initializing = false;
            /// <summary>
            /// Stays null until the end of the constructor, so nothing is recorded while the
            /// initial values are loaded; afterward each property name is added at most once.
            /// </summary>
            List<string> _modifiedProperties = null;
            /// <summary>
            /// Caches of the workbook's Normal style font and its resolved dialog style, filled on
            /// first use by NormalFont and NormalFontStyle.
            /// </summary>
            IWorkbookFont _normalFont = null;
            DialogFontStyle? _normalFontStyle = null;

        #endregion //Member Variables

        #region Constructor

            internal FontControlViewModel(
                string fontName, 
                int fontSize, 
                ExcelDefaultableBoolean isBold, 
                ExcelDefaultableBoolean isItalic,
                ExcelDefaultableBoolean isStrikeout,
                FontSuperscriptSubscriptStyle fontSuperscriptSubscriptStyle,
                FontUnderlineStyle fontUnderlineStyle,
                WorkbookColorInfo fontColorInfo,
                ISpreadsheetDialogServicesManager dialogServicesManager,
                bool isFontNameSelectionEnabled,
                bool isFontSizeSelectionEnabled,
                bool isSubscriptSelectionEnabled,
                bool isSuperscriptSelectionEnabled,
                Workbook workbook,
                ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
            {
                // Validation happens before _initializing is set, so a null manager throws before
                // any property is assigned.
                CoreUtilities.ValidateNotNull(dialogServicesManager, "dialogServicesManager");
                _dialogServicesManager = dialogServicesManager;

                // From here until the flag is cleared, OnPropertyChanged ignores every change, so
                // the assignments below neither fill ModifiedProperties nor trigger the Normal
                // font check or reset.
                _initializing = true;

                // Workbook is assigned first because later steps read it, such as
                // EvaluateIsNormalFont through NormalFont.
                this.Workbook = workbook;
                this.ThemeColorPickerControlViewModel = themeColorPickerControlViewModel;

                this.SelectedFontName = fontName;

                // A Default bold or italic gives DialogFontStyle.None, which has no entry in
                // FontStyles, so FirstOrDefault leaves SelectedFontStyle null; bold True with
                // italic False, for example, selects the Bold entry.
                DialogFontStyle resolvedFontStyle = ResolveFontStyle(isBold, isItalic);
                this.SelectedFontStyle = this.FontStyles.FirstOrDefault(x => x.DialogFontStyle == resolvedFontStyle);                

                this.SelectedFontUnderlineStyle = fontUnderlineStyle;

                // the dialog's font size is defined in points, hence the division by 20
                this.SelectedFontSize = fontSize > -1 ? fontSize / 20 : fontSize;

                // Only a non-Default style sets both flags to definite values; with Subscript,
                // Subscript becomes true and Superscript false. Default leaves both null, and
                // since the fields start null and a null is kept while initializing, no change is
                // raised.
                if (fontSuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Default)
                {
                    this.Subscript = GetIsSubscript(fontSuperscriptSubscriptStyle);
                    this.Superscript = GetIsSuperscript(fontSuperscriptSubscriptStyle);
                }
                else
                {
                    this.Subscript = null;
                    this.Superscript = null;
                }

                // Default maps to null, True to true and False to false; the null survives because
                // NormalizeNullableBoolSetting keeps it during initialization.
                this.Strikeout = ExcelDefaultableBooleanToNullableBool(isStrikeout);

                this.SelectedFontColorInfo = fontColorInfo;

                // These flags have private setters and are assigned only here, so they stay fixed
                // for the life of the view model.
                this.IsFontNameSelectionEnabled = isFontNameSelectionEnabled;
                this.IsFontSizeSelectionEnabled = isFontSizeSelectionEnabled;
                this.IsSubscriptSelectionEnabled = isSubscriptSelectionEnabled;
                this.IsSuperscriptSelectionEnabled = isSuperscriptSelectionEnabled;

                // Forced because IsNormalFont starts false and an unforced call would return at
                // once; the IsNormalFont change it may raise is ignored by OnPropertyChanged, so a
                // matching font is flagged without resetting any property.
                this.EvaluateIsNormalFont(true);

                // Clearing the flag before creating the list means only changes made after
                // construction reach ModifiedProperties.
                _initializing = false;

                _modifiedProperties = new List<string>();
            }

        #endregion //Constructor

        #region Properties
            #region Public

                #region ModifiedProperties
                    /// <summary>
                    /// Returns the live list, not a copy: each changed property name once, in the
                    /// order first changed. It is cleared when IsNormalFont turns true, after which
                    /// the names of the properties the reset changes are added again.
                    /// </summary>
                    internal List<string> ModifiedProperties { get { return this._modifiedProperties; } } 
                #endregion //ModifiedProperties

                #region FontNames

                    /// <summary>
                    /// Gets a list of the names of available fonts.
                    /// </summary>
                    public List<string> FontNames
                    {
                        get
                        {
                            if (_fontNames == null)
                            {
                                // Fetched only once; later reads return this same list instance,
                                // so any change made to it through one reader is seen by every
                                // later reader.
                                _fontNames = _dialogServicesManager.FontsService.GetFontNames();
                            }
                            return _fontNames; 
                        } 
                    }

                #endregion //FontNames

                #region FontSizes

                    /// <summary>
                    /// Gets a list of the sizes of available fonts.
                    /// </summary>
                    public List<int> FontSizes
                    {
                        get
                        {
                            if (_fontSizes == null)
                            {
                                // Cached like FontNames: the service is asked once and the same
                                // list is returned afterward.
                                _fontSizes = _dialogServicesManager.FontsService.GetFontSizes();
                            }
                            return _fontSizes; 
                        } 
                    }

                #endregion //FontSizes

                #region FontStyles

                    /// <summary>
                    /// Gets a list of the names of available font styles.
                    /// </summary>
                    public List<DialogFontStyleInfo> FontStyles
                    {
                        get
                        {
                            if (null == this._fontStyles)
                            {
                                // The order added here is the order of the list; None is not
                                // added, so a None style matches no entry.
                                this._fontStyles = new List<DialogFontStyleInfo>();

                                this._fontStyles.Add(new DialogFontStyleInfo(DialogFontStyle.Regular));
                                this._fontStyles.Add(new DialogFontStyleInfo(DialogFontStyle.Bold));
                                this._fontStyles.Add(new DialogFontStyleInfo(DialogFontStyle.Italic));
                                this._fontStyles.Add(new DialogFontStyleInfo(DialogFontStyle.BoldItalic));
                            }

                            return this._fontStyles;
                        }

                        private set
                        {
                            this._fontStyles = value;
                            this.RaisePropertyChanged(FontStylesPropertyName);
                        }
                    }     

                #endregion //FontStyles

                #region FontUnderlineStyles

                    /// <summary>
                    /// Gets an array of the names of available font underline styles.
                    /// </summary>
                    public Array FontUnderlineStyles
                    {
                        // Enum.GetValues builds a new array on each read, holding every
                        // FontUnderlineStyle member sorted by its underlying value.
                        get { return Enum.GetValues(typeof(FontUnderlineStyle)); }
                    }

                #endregion //FontUnderlineStyles

                #region IsFontNameSelectionEnabled

                    /// <summary>
                    /// Gets a value that, if true, indicates that a font name can be selected in the control.
                    /// </summary>
                    public bool IsFontNameSelectionEnabled { get; private set; }

                #endregion //IsFontNameSelectionEnabled

                #region IsFontSizeSelectionEnabled

                    /// <summary>
                    /// Gets a value that, if true, indicates that a font size can be selected in the control.
                    /// </summary>
                    public bool IsFontSizeSelectionEnabled { get; private set; }

                #endregion //IsFontSizeSelectionEnabled

                #region IsNormalFont

                    /// <summary>
                    /// Gets/sets whether the controls are set to match the Normal cell style's font.
                    /// If this ViewModel's SelectedFontName, SelectedFontSize, SelectedFontStyle,
                    /// SelectedFontUnderlineStyle, SelectedFontColorInfo, Subscript, Superscript or Strikeout properties are set to 
                    /// different values, the IsNormalFont property is set to false. If all of those properties are set to 
                    /// values that match the corresponding font (i.e. Height/20, Name, etc.) properties on the Workbook's 
                    /// Normal cell style, the IsNormalFont property is automatically set to true. Setting this property to true
                    /// resets all of those other ViewModel properties to match the Normal cell style's font.
                    /// </summary>
                    public bool IsNormalFont 
                    {
                        get { return _isNormalFont; }
                        set
                        {
                            // Only a real change raises the event; when the new value is true,
                            // OnPropertyChanged then copies the Normal font into the other
                            // properties, while a change to false alters nothing else.
                            if (value != _isNormalFont)
                            {
                                _isNormalFont = value;
                                RaisePropertyChanged(IsNormalFontPropertyName);
                            }
                        }
                    }

                #endregion //IsNormalFont

                #region IsSubscriptSelectionEnabled

                    /// <summary>
                    /// Gets a value that, if true, indicates that subscript formatting can be selected in the control.
                    /// </summary>
                    public bool IsSubscriptSelectionEnabled { get; private set; }

                #endregion //IsSubscriptSelectionEnabled

                #region IsSuperscriptSelectionEnabled

                    /// <summary>
                    /// Gets a value that, if true, indicates that superscript formatting can be selected in the control.
                    /// </summary>
                    public bool IsSuperscriptSelectionEnabled { get; private set; }

                #endregion //IsSuperscriptSelectionEnabled

                #region SelectedFontColor

                    /// <summary>
                    /// Gets the current SelectedFontColorInfo value, resolved to a Color.
                    /// </summary>
                    public Color SelectedFontColor
                    {
                        get
                        {
                            // The color is resolved against the workbook only when both exist;
                            // otherwise the automatic color is used, resolved with the workbook
                            // when there is one.
                            if (null != this._selectedFontColorInfo && null != this.Workbook)
                                return this._selectedFontColorInfo.GetResolvedColor(this.Workbook);

                            return null == this.Workbook
                                ? WorkbookColorInfo.Automatic.GetResolvedColor()
                                : WorkbookColorInfo.Automatic.GetResolvedColor(this.Workbook);
                        }
                    }

                #endregion //SelectedFontColor

                #region SelectedFontColorInfo

                    /// <summary>
                    /// Gets/sets the current font color.
                    /// </summary>
                    public WorkbookColorInfo SelectedFontColorInfo
                    {
                        get
                        {
                            return this._selectedFontColorInfo;
                        }
                        set
                        {
                            if (value != this._selectedFontColorInfo)
                            {
                                this._selectedFontColorInfo = value;
                                this.RaisePropertyChanged(SelectedFontColorInfoPropertyName);
                            }
                        }
                    }

                #endregion //SelectedFontColorInfo

                #region SelectedFontName

                    /// <summary>
                    /// Gets/sets the current font name.
                    /// </summary>
                    public string SelectedFontName
                    {
                        get
                        {
                            return this._selectedFontName;
                        }
                        set
                        {
                            // String inequality compares text, so assigning an equal name raises
                            // nothing.
                            if (value != this._selectedFontName)
                            {
                                this._selectedFontName = value;
                                this.RaisePropertyChanged(SelectedFontNamePropertyName);
                            }
                        }
                    }

                #endregion //SelectedFontName

                #region SelectedFontSize

                    /// <summary>
                    /// Gets/sets the current font size.
                    /// </summary>
                    public int SelectedFontSize
                    {
                        get
                        {
                            return this._selectedFontSize;
                        }
                        set
                        {
                            if (value != this._selectedFontSize)
                            {
                                this._selectedFontSize = value;
                                this.RaisePropertyChanged(SelectedFontSizePropertyName);
                            }
                        }
                    }

                #endregion //SelectedFontSize

                #region SelectedFontStyle

                    /// <summary>
                    /// Gets/sets the current font style.
                    /// </summary>
                    public DialogFontStyleInfo SelectedFontStyle
                    {
                        get
                        {
                            return this._selectedFontStyle;
                        }
                        set
                        {
                            // DialogFontStyleInfo defines no equality of its own, so this compares
                            // references; picking from the cached FontStyles list keeps each style
                            // on a single instance.
                            if (value != this._selectedFontStyle)
                            {
                                this._selectedFontStyle = value;
                                this.RaisePropertyChanged(SelectedFontStylePropertyName);
                            }
                        }
                    }

                #endregion //SelectedFontStyle

                #region SelectedFontUnderlineStyle

                    /// <summary>
                    /// Gets/sets the current font underline style.
                    /// </summary>
                    public FontUnderlineStyle SelectedFontUnderlineStyle
                    {
                        get
                        {
                            return this._selectedFontUnderlineStyle;
                        }
                        set
                        {
                            if (value != this._selectedFontUnderlineStyle)
                            {
                                this._selectedFontUnderlineStyle = value;
                                this.RaisePropertyChanged(SelectedFontUnderlineStylePropertyName);
                            }
                        }
                    }

                #endregion //SelectedFontUnderlineStyle

                #region Strikeout
                    /// <summary>
                    /// Gets/sets the current strikeout setting. A null setting indicates that a strikeout setting needs to be determined by the
                    /// Ribbon UI; if that value remains unresolved, the strikeout setting is assumed to be false.
                    /// </summary>
                    public bool? Strikeout
                    {
                        get 
                        { 
                            return this._strikeout;
                        }
                        set
                        {
                            // Outside initialization a null from a three-state toggle becomes
                            // false, so Strikeout is null only if the constructor loaded it as
                            // null and it has not been set since.
                            bool? normalizedSetting = this.NormalizeNullableBoolSetting(value);

                            if (normalizedSetting != this._strikeout)
                            {
                                this._strikeout = normalizedSetting;
                                this.RaisePropertyChanged(StrikeoutPropertyName);                                
                            }                            
                        }
                    }
                #endregion //Strikeout

                #region Subscript

                    /// <summary>
                    /// Gets/sets the current subscript setting. A null setting indicates that a subscript setting needs to be determined by the
                    /// Ribbon UI; if that value remains unresolved, the subscript setting is assumed to be false.
                    /// </summary>
                    public bool? Subscript
                    {
                        get 
                        { 
                            return this._subscript;
                        }
                        set
                        {
                            // Normalized first, so after construction a null assignment stores
                            // false and the comparison below sees the value that will be stored.
                            bool? normalizedSetting = this.NormalizeNullableBoolSetting(value);

                            if (normalizedSetting != this._subscript)
                            {
                                this._subscript = normalizedSetting;
                                this.RaisePropertyChanged(SubscriptPropertyName);

                                // Subscript and superscript exclude each other: turning one on
                                // turns the other off. The recursion ends because the other setter
                                // only acts on a change; Subscript = true with Superscript true
                                // stores false in Superscript, whose setter then finds Subscript
                                // non-null and does nothing more.
                                if (true == this.Subscript)
                                {
                                    this.Superscript = false;
                                }
                                else
                                {
                                    // After construction, clearing Subscript also resolves a
                                    // Superscript still null from loading to false, so both flags
                                    // become definite; while loading, a null Superscript is left
                                    // alone.
                                    if (false == this._initializing)
                                    {
                                        if (null == this.Superscript) this.Superscript = false;
                                    }
                                }
                            }                            
                        }
                    }
                #endregion //Subscript

                #region Superscript

                    /// <summary>
                    /// Gets/sets the current superscript setting. A null setting indicates that a superscript setting needs to be determined by the
                    /// Ribbon UI; if that value remains unresolved, the superscript setting is assumed to be false.
                    /// </summary>
                    public bool? Superscript
                    {
                        get 
                        { 
                            return this._superscript;
                        }
                        set
                        {
                            bool? normalizedSetting = this.NormalizeNullableBoolSetting(value);

                            if (normalizedSetting != this._superscript)
                            {
                                this._superscript = normalizedSetting;
                                this.RaisePropertyChanged(SuperscriptPropertyName);

                                // Mirror of the Subscript setter: turning superscript on forces
                                // subscript off, and turning it off outside initialization
                                // resolves a leftover null Subscript to false.
                                if (true == this.Superscript)
                                {
                                    this.Subscript = false;
                                }
                                else
                                {
                                    if (false == this._initializing)
                                    {
                                        if (null == this.Subscript) this.Subscript = false;
                                    }
                                }
                            }                            
                        }
                    }
                #endregion //Superscript

                #region ThemeColorPickerControlViewModel

                    /// <summary>
                    /// Gets the ViewModel used to initialize the Color menu's theme color preset choices
                    /// </summary>
                    public ThemeColorPickerControlViewModel ThemeColorPickerControlViewModel { get; private set; }

                #endregion //ThemeColorPickerControlViewModel

                #region Workbook

                    /// <summary>
                    /// Gets the Workbook that contains the cell whose font information is displayed in the control.
                    /// </summary>
                    public Workbook Workbook { get; private set; }

                #endregion //Workbook
                
            #endregion //Public 

            #region Private/Internal                

                #region NormalFont

                    /// <summary>
                    /// Reads the font of the workbook's Normal style on first use and keeps the
                    /// reference; the getter does not look it up again.
                    /// </summary>
                    private IWorkbookFont NormalFont
                    {
                        get
                        {
                            if (this._normalFont == null)
                            {
                                this._normalFont = this.Workbook.Styles.NormalStyle.StyleFormat.Font;
                            }
                            return this._normalFont;
                        }
                    }

                #endregion //NormalFont

                #region NormalFontStyle

                    /// <summary>
                    /// The nullable backing field lets the cache tell an uncomputed style from a
                    /// computed None; a Normal font with Default bold or italic resolves to None,
                    /// which no FontStyles entry carries.
                    /// </summary>
                    private DialogFontStyle NormalFontStyle
                    {
                        get
                        {
                            if (_normalFontStyle == null)
                            {
                                this._normalFontStyle = ResolveFontStyle(this.NormalFont.Bold, this.NormalFont.Italic);
                            }
                            return this._normalFontStyle.Value;
                        }
                    }

                #endregion //NormalFontStyle
            #endregion //Private/Internal

        #endregion //Properties

        #region Methods
            #region Internal

                #region UpdateFontPreviewCellFontInfo

                    /// <summary>
                    /// Writes the selections onto a preview cell: the font name becomes the cell's
                    /// text and each font setting is copied onto its format. Unresolved values are
                    /// written as definite ones, so a null Strikeout becomes False and two null
                    /// script flags give None.
                    /// </summary>
                    internal void UpdateFontPreviewCellFontInfo(WorksheetCell cell)
                    {
                        cell.Value = this.SelectedFontName;
                        // Converts points back to twentieths of a point, the unit the constructor
                        // divided out: a height of 240 loads as 12 and 12 is written back as 240.
                        // A negative size passes through unchanged, as it did in the constructor.
                        cell.CellFormat.Font.Height = this.SelectedFontSize < 0
                            ? this.SelectedFontSize
                            : this.SelectedFontSize * 20;
                        cell.CellFormat.Font.Name = this.SelectedFontName;

                        // A null style, as from a Default bold or italic, leaves the cell's bold
                        // and italic as they were; otherwise BoldItalic sets both, Bold and Italic
                        // set one each, and Regular clears both.
                        if (this.SelectedFontStyle != null)
                        {
                            DialogFontStyle selectedFontStyle = this.SelectedFontStyle.DialogFontStyle;
                            cell.CellFormat.Font.Italic = (selectedFontStyle == DialogFontStyle.Italic || selectedFontStyle == DialogFontStyle.BoldItalic)
                                ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
                            cell.CellFormat.Font.Bold = (selectedFontStyle == DialogFontStyle.Bold || selectedFontStyle == DialogFontStyle.BoldItalic)
                                ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
                        }

                        cell.CellFormat.Font.ColorInfo = this.SelectedFontColorInfo;
                        cell.CellFormat.Font.Strikeout = this.Strikeout == true ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;

                        // Subscript is tested first, so if both flags were true subscript would be
                        // written; the setters keep them from being true together.
                        if (this.Subscript == true)
                        {
                            cell.CellFormat.Font.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Subscript;
                        }
                        else if (this.Superscript == true)
                        {
                            cell.CellFormat.Font.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Superscript;
                        }
                        else
                        {
                            cell.CellFormat.Font.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.None;
                        }

                        cell.CellFormat.Font.UnderlineStyle = this.SelectedFontUnderlineStyle;
                    }

                #endregion //UpdateFontPreviewCellFontInfo
            #endregion //Internal

            #region Private

                #region EvaluateIsNormalFont

                    /// <summary>
                    /// Recomputes IsNormalFont by comparing each selection with the Normal style
                    /// font. Without force it returns at once while IsNormalFont is false, so an
                    /// edit can turn the flag off but this method cannot turn it back on except
                    /// through the forced call in the constructor.
                    /// </summary>
                    private void EvaluateIsNormalFont(bool force = false)
                    {
                        if (!force && !this.IsNormalFont) // Exit out if we don't need to re-evaluate it.
                            return;

                        // Size compares in points, so a Normal height of 220 matches a selection
                        // of 11. Strikeout matches a Default Normal value only when null, and a
                        // null Subscript or Superscript never equals a bool. Color matches when
                        // equal by ==, or when both share a theme color and the selection has no
                        // tint or a tint of 0; a null style or color never matches.
                        this.IsNormalFont =
                                (this.SelectedFontSize == NormalFont.Height / 20) &&
                                (this.SelectedFontName == NormalFont.Name) &&
                                (this.SelectedFontStyle != null && this.SelectedFontStyle.DialogFontStyle == NormalFontStyle) &&
                                (this.SelectedFontUnderlineStyle == NormalFont.UnderlineStyle) &&
                                (IsExcelDefaultableBooleanEqualToNullableBool(NormalFont.Strikeout, this.Strikeout)) &&
                                (this.Subscript == GetIsSubscript(NormalFont.SuperscriptSubscriptStyle)) &&
                                (this.Superscript == GetIsSuperscript(NormalFont.SuperscriptSubscriptStyle) &&
                                (this.SelectedFontColorInfo != null && 
                                (this.SelectedFontColorInfo == this.NormalFont.ColorInfo ||
                                (this.SelectedFontColorInfo.ThemeColorType != null && this.SelectedFontColorInfo.ThemeColorType == this.NormalFont.ColorInfo.ThemeColorType && (this.SelectedFontColorInfo.Tint == null || this.SelectedFontColorInfo.Tint == 0.0)))));
                    }

                #endregion //EvaluateIsNormalFont

                #region ExcelDefaultableBooleanToBool

                    /// <summary>
                    /// Only True maps to true; both False and Default give false.
                    /// </summary>
                    private bool ExcelDefaultableBooleanToBool(ExcelDefaultableBoolean defaultableBoolean)
                    {
                        return defaultableBoolean == ExcelDefaultableBoolean.True;
                    }

                #endregion //ExcelDefaultableBooleanToBool

                #region ExcelDefaultableBooleanToNullableBool

                    /// <summary>
                    /// Keeps Default distinct as null so the dialog can show an unresolved state;
                    /// True and False map to true and false.
                    /// </summary>
                    private bool? ExcelDefaultableBooleanToNullableBool(ExcelDefaultableBoolean defaultableBoolean)
                    {
                        if (defaultableBoolean == ExcelDefaultableBoolean.Default)
                        {
                            return null;
                        }
                        else
                        {
                            return defaultableBoolean == ExcelDefaultableBoolean.True;
                        }
                    }

                #endregion //ExcelDefaultableBooleanToNullableBool

                #region GetIsSubscript

                    /// <summary>
                    /// Any style other than Subscript, Default and None included, gives false.
                    /// </summary>
                    private bool GetIsSubscript(FontSuperscriptSubscriptStyle style)
                    {
                        return style == FontSuperscriptSubscriptStyle.Subscript;
                    }

                #endregion //GetIsSubscript

                #region GetIsSuperscript

                    private bool GetIsSuperscript(FontSuperscriptSubscriptStyle style)
                    {
                        return style == FontSuperscriptSubscriptStyle.Superscript;
                    }

                #endregion //GetIsSuperscript

                #region IsExcelDefaultableBooleanEqualToNullableBool

                    /// <summary>
                    /// Three-way comparison: Default equals only null, True only true and False
                    /// only false, so a null never equals True or False.
                    /// </summary>
                    private bool IsExcelDefaultableBooleanEqualToNullableBool(ExcelDefaultableBoolean defaultableBoolean, bool? nullableBool)
                    {
                        if (defaultableBoolean == ExcelDefaultableBoolean.Default)
                        {
                            return (nullableBool == default(bool?));
                        }
                        else
                        {
                            if (!nullableBool.HasValue)
                            {
                                return false;
                            }
                            else if(defaultableBoolean == ExcelDefaultableBoolean.True)
                            {
                                return nullableBool.Value;
                            }
                            else
                            {
                                return !nullableBool.Value; // defaultableBoolean == ExcelDefaultableBoolean.False case
                            }
                        }
                    }

                #endregion //IsExcelDefaultableBooleanEqualToNullableBool                             
                
                #region NormalizeNullableBoolSetting

                    /// <summary>
                    /// A definite value is returned unchanged; null stays null only while
                    /// initializing and becomes false afterward.
                    /// </summary>
                    private bool? NormalizeNullableBoolSetting(bool? setting)
                    {
                        if (setting.HasValue)
                        {
                            return new Nullable<bool>(setting.Value);
                        }
                        else
                        {
                            //  In order to allow for a 3-state toggle button, which can return null, we will  
                            //  only substitute a value of False if we're not initializing. This prevents
                            //  the display of a second layer of check highlighting on the dialog display.
                            return (_initializing == true) ? (bool?)null : false;
                        }
                    }

                #endregion //NormalizeNullableBoolSetting
                
                #region OnPropertyChanged

                /// <summary>
                /// Runs before listeners are notified of each change. It does nothing while
                /// initializing; otherwise it records the property name and then either re-checks
                /// the Normal font match or, for IsNormalFont, applies the reset.
                /// </summary>
                private void OnPropertyChanged(string propertyName)
                {
                    if (_initializing)
                    {
                        return;
                    }

                    // The null test covers calls before the list exists, and Contains keeps each
                    // name once, in first-change order.
                    if (null != _modifiedProperties && !_modifiedProperties.Contains(propertyName))
                    {
                        _modifiedProperties.Add(propertyName);
                    }

                    switch (propertyName)
                    {
                        // Calls to EvaluateIsNormalFont    
                        case SelectedFontNamePropertyName:
                        case SelectedFontSizePropertyName:
                        case SelectedFontStylePropertyName:
                        case SelectedFontUnderlineStylePropertyName:
                        case SelectedFontColorInfoPropertyName:
                        case SubscriptPropertyName:
                        case SuperscriptPropertyName:
                        case StrikeoutPropertyName:
                            // Skipped during the reset below, where the properties are set to the
                            // Normal font one at a time; without it the first mismatch met midway
                            // would turn IsNormalFont back off.
                            if (!this._ignoreIsNormalFontPropChange)
                                this.EvaluateIsNormalFont();
                            break;

                        case IsNormalFontPropertyName:
                            {
                                // Only a change to true resets; turning it false keeps the current
                                // selections.
                                if (!this._ignoreIsNormalFontPropChange && this.IsNormalFont)
                                {
                                    // The clear drops the IsNormalFont name just recorded above,
                                    // then each property the reset actually changes records its
                                    // own name again; if only the size differed, the list ends
                                    // with just SelectedFontSize.
                                    this._modifiedProperties.Clear();
                                    this._ignoreIsNormalFontPropChange = true;

                                    try
                                    {
                                        this.SelectedFontName = NormalFont.Name;
                                        this.SelectedFontSize = NormalFont.Height / 20;
                                        // FirstOrDefault gives null when the Normal font resolves
                                        // to None, leaving no style selected.
                                        this.SelectedFontStyle = FontStyles.FirstOrDefault(x => x.DialogFontStyle == this.NormalFontStyle);
                                        this.SelectedFontUnderlineStyle = NormalFont.UnderlineStyle;
                                        this.Strikeout = false;
                                        this.Subscript = false;
                                        this.Superscript = false;
                                        this.SelectedFontColorInfo = NormalFont.ColorInfo;
                                    }
                                    finally
                                    {
                                        // The finally clears the flag even if reading the Normal
                                        // font throws, so later edits are compared again.
                                        this._ignoreIsNormalFontPropChange = false;
                                    }
                                }
                            }
                            break;
                    }
                }   
                
                #endregion //OnPropertyChanged                

                #region ResolveFontStyle

                    /// <summary>
                    /// Maps the two Excel flags onto one dialog style. Any Default gives None;
                    /// otherwise False/False is Regular, True/False Bold, False/True Italic, and
                    /// only True/True reaches the last branch as BoldItalic.
                    /// </summary>
                    private DialogFontStyle ResolveFontStyle(ExcelDefaultableBoolean bold, ExcelDefaultableBoolean italic)
                    {
                        if (bold == ExcelDefaultableBoolean.Default || italic == ExcelDefaultableBoolean.Default)
                        {
                            return DialogFontStyle.None;
                        }
                        else if (bold == ExcelDefaultableBoolean.False && italic == ExcelDefaultableBoolean.False)
                        {
                            return DialogFontStyle.Regular;
                        }
                        else if (bold == ExcelDefaultableBoolean.True && italic == ExcelDefaultableBoolean.False)
                        {
                            return DialogFontStyle.Bold;
                        }
                        else if (bold == ExcelDefaultableBoolean.False && italic == ExcelDefaultableBoolean.True)
                        {
                            return DialogFontStyle.Italic;
                        }
                        else
                        {
                            return DialogFontStyle.BoldItalic;
                        }
                    }

                #endregion //ResolveFontStyle

            #endregion //Private

        #endregion //Methods

        #region INotifyPropertyChanged Members

            /// <summary>
            /// Occurs when a property has been changed.
            /// </summary>
            public event PropertyChangedEventHandler PropertyChanged;
            
            /// <summary>
            /// Raises the 'PropertyChanged' event for the given propertyName.
            /// </summary>
            /// <param name="propertyName">The name of the property that has been changed.</param>
            protected void RaisePropertyChanged(string propertyName)
            {
                // OnPropertyChanged runs before the event, so during an IsNormalFont reset
                // listeners receive each changed property's event before the IsNormalFont event
                // itself.
                OnPropertyChanged(propertyName);
                if (null != PropertyChanged)
                {
                    PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
                }
            }          

            #region Property Names

                /// <summary>
                /// These names are matched in OnPropertyChanged's switch and stored in
                /// ModifiedProperties, and they equal the property names sent to listeners;
                /// FontStyles is recorded but triggers no further step.
                /// </summary>
                internal const string SelectedFontNamePropertyName = "SelectedFontName";
                internal const string SelectedFontSizePropertyName = "SelectedFontSize";

                internal const string SelectedFontStylePropertyName = "SelectedFontStyle";
                internal const string IsNormalFontPropertyName = "IsNormalFont";
                internal const string FontStylesPropertyName = "FontStyles";

                internal const string SubscriptPropertyName = "Subscript";
                internal const string SuperscriptPropertyName = "Superscript";                
                internal const string StrikeoutPropertyName = "Strikeout";                
                internal const string SelectedFontColorInfoPropertyName = "SelectedFontColorInfo";
                internal const string SelectedFontUnderlineStylePropertyName = "SelectedFontUnderlineStyle";

            #endregion //Property Names

        #endregion
    }

    /// <summary>
    /// Pairs a DialogFontStyle with its localized text for the style list; no comparison is
    /// defined, so two instances are equal only when they are the same object.
    /// </summary>
    internal class DialogFontStyleInfo
    {
        internal DialogFontStyleInfo(DialogFontStyle dialogFontStyle)
        {
            this.DialogFontStyle = dialogFontStyle;
        }

        /// <summary>
        /// Returning DisplayText lets a list that shows items through ToString display the
        /// localized style name.
        /// </summary>
        public override string ToString()
        {
            return this.DisplayText;
        }

        #region Properties
            #region DialogFontStyle
            internal DialogFontStyle DialogFontStyle { get; private set; }
            #endregion //DialogFontStyle

            #region DisplayText
            /// <summary>
            /// Looked up from resources on every read; None, or any value not listed, yields an
            /// empty string.
            /// </summary>
            public string DisplayText
            {
                get
                {
                    switch (this.DialogFontStyle)
                    {
                        case DialogFontStyle.Regular:
                            return SpreadsheetUtilities.GetResourceString(null, "SpreadsheetFontControl_FontStyle_Regular");

                        case DialogFontStyle.Bold:
                            return SpreadsheetUtilities.GetResourceString(null, "SpreadsheetFontControl_FontStyle_Bold");

                        case DialogFontStyle.Italic:
                            return SpreadsheetUtilities.GetResourceString(null, "SpreadsheetFontControl_FontStyle_Italic");

                        case DialogFontStyle.BoldItalic:
                            return SpreadsheetUtilities.GetResourceString(null, "SpreadsheetFontControl_FontStyle_BoldItalic");

                        default:
                            return string.Empty;
                    }
                }
            }
            #endregion //DisplayText
        #endregion //Properties
    }   
}
