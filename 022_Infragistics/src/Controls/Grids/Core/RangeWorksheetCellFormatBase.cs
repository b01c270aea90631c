/*
 * Presents the formatting of a cell range as an IWorksheetCellFormat whose reads come from a
 * lazily refreshed cache and whose writes are handed to a subclass. Each getter first calls
 * Verify. When the cache is marked dirty, Verify asks the subclass for a resolved format, or uses
 * EmptyFormat.Instance if it gets null, and copies every value, including the nested font's, into
 * private fields. Setters never touch those fields; they pass a WorksheetCellFormatProxy setter
 * delegate, the value and a CellFormatValue key to the abstract SetField. Dirty re-arms the cache
 * and raises one change notification. The Color-typed interface members are conversions layered
 * over the WorkbookColorInfo properties and the Fill.
 */
using System;
using System.Windows.Media;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Subclasses must supply Workbook, GetResolvedFormat, SetField and SetBorders. Workbook is
    /// used for colour conversion, GetResolvedFormat feeds the read cache, and SetField carries out
    /// every write.
    /// </summary>
    internal abstract class RangeWorksheetCellFormatBase : PropertyChangeNotifierExtended, IWorksheetCellFormat
    {
        #region Member Variables

        /// <summary>
        /// Cached copies of the resolved values. They are meaningful only while _isDirty is false,
        /// and SetFormattingImpl overwrites all of them together.
        /// </summary>
        private HorizontalCellAlignment _alignment;
        private WorkbookColorInfo _bottomBorderColorInfo;
        private CellBorderLineStyle _bottomBorderStyle;
        private WorkbookColorInfo _diagonalBorderColorInfo;
        private DiagonalBorders _diagonalBorders;
        private CellBorderLineStyle _diagonalBorderStyle;
        private CellFill _fill;
        /// <summary>
        /// Created once in the constructor and never replaced, so Font always returns the same
        /// object for the life of this format.
        /// </summary>
        private RangeWorksheetCellFormatFont _font;
        private string _formatString;
        private int _indent;
        private WorkbookColorInfo _leftBorderColorInfo;
        private CellBorderLineStyle _leftBorderStyle;
        private ExcelDefaultableBoolean _locked;
        private WorkbookColorInfo _rightBorderColorInfo;
        private CellBorderLineStyle _rightBorderStyle;
        private int _rotation;
        private ExcelDefaultableBoolean _shrinkToFit;
        private Infragistics.Documents.Excel.WorkbookStyle _style;
        private WorkbookColorInfo _topBorderColorInfo;
        private CellBorderLineStyle _topBorderStyle;
        private VerticalCellAlignment _verticalAlignment;
        private ExcelDefaultableBoolean _wrapText;
        /// <summary>
        /// Starts true so the very first read of any property triggers a resolve instead of
        /// returning default field values.
        /// </summary>
        private bool _isDirty = true;

        #endregion // Member Variables

        #region Constructor

        internal RangeWorksheetCellFormatBase()
        {
            // The font keeps a back-reference to this format so that its own getters can refresh
            // this format's cache and its setters can reuse this format's SetField.
            _font = new RangeWorksheetCellFormatFont(this);
        }

        #endregion // Constructor

        #region Properties

        #region Public

        public HorizontalCellAlignment Alignment
        {
            get {
                this.Verify();
                return _alignment;
            }
            set
            {
                // Like every setter here, this delegates to SetField and leaves _alignment
                // unchanged. The getter keeps returning the old cached value until the format is
                // marked dirty and re-resolved.
                SetField<HorizontalCellAlignment>(SpreadsheetUtilities.SetAlignment, value, CellFormatValue.Alignment);
            }
        }

        public WorkbookColorInfo BottomBorderColorInfo
        {
            get {
                this.Verify();
                return _bottomBorderColorInfo;
            }
            set
            {
                // Border setters wrap the proxy call in a lambda so they can pass true and pick
                // the change option at call time. That option is CauseDynamicReferenceInvalidation
                // when the proxy's Owner is a RowColumnBase and None otherwise. The same pattern
                // repeats for every border side's colour and style.
                SetField<WorkbookColorInfo>((f, v) => f.SetBottomBorderColorInfo(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.BottomBorderColorInfo);
            }
        }

        public CellBorderLineStyle BottomBorderStyle
        {
            get {
                this.Verify();
                return _bottomBorderStyle;
            }
            set
            {
                SetField<CellBorderLineStyle>((f, v) => f.SetBottomBorderStyle(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.BottomBorderStyle);
            }
        }

        public WorkbookColorInfo DiagonalBorderColorInfo
        {
            get {
                this.Verify();
                return _diagonalBorderColorInfo;
            }
            set
            {
                SetField<WorkbookColorInfo>((f, v) => f.SetDiagonalBorderColorInfo(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.DiagonalBorderColorInfo);
            }
        }

        public DiagonalBorders DiagonalBorders
        {
            get {
                this.Verify();
                return _diagonalBorders;
            }
            set
            {
                // Non-border setters pass a SpreadsheetUtilities method group directly, because
                // its signature already matches Action<WorksheetCellFormatProxy, T>.
                SetField<DiagonalBorders>(SpreadsheetUtilities.SetDiagonalBorders, value, CellFormatValue.DiagonalBorders);
            }
        }

        public CellBorderLineStyle DiagonalBorderStyle
        {
            get {
                this.Verify();
                return _diagonalBorderStyle;
            }
            set
            {
                SetField<CellBorderLineStyle>((f, v) => f.SetDiagonalBorderStyle(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.DiagonalBorderStyle);
            }
        }

        public CellFill Fill
        {
            get {
                this.Verify();
                return _fill;
            }
            set
            {
                SetField<CellFill>(SpreadsheetUtilities.SetFill, value, CellFormatValue.Fill);
            }
        }

        public IWorkbookFont Font
        {
            // No Verify call here, because only the font object is returned. Its own getters call
            // Verify on this format before reading, so font values are still refreshed on access.
            get { return _font; }
        }

        WorksheetCellFormatOptions IWorksheetCellFormat.FormatOptions
        {
            get
            {
                // Reported as All regardless of state. The setter below throws
                // NotSupportedException, so callers cannot narrow which options apply.
                return WorksheetCellFormatOptions.All;
            }

            set { throw new NotSupportedException(); }
        }

        public string FormatString
        {
            get {
                this.Verify();
                return _formatString;
            }
            set
            {
                SetField<string>(SpreadsheetUtilities.SetFormatString, value, CellFormatValue.FormatString);
            }
        }

        public int Indent
        {
            get {
                this.Verify();
                return _indent;
            }
            set
            {
                SetField<int>(SpreadsheetUtilities.SetIndent, value, CellFormatValue.Indent);
            }
        }

        /// <summary>
        /// Reports the flag without resolving. Reading it never triggers GetResolvedFormat, unlike
        /// the other properties.
        /// </summary>
        internal bool IsDirty
        {
            get { return _isDirty; }
        }

        public WorkbookColorInfo LeftBorderColorInfo
        {
            get {
                this.Verify();
                return _leftBorderColorInfo;
            }
            set
            {
                SetField<WorkbookColorInfo>((f, v) => f.SetLeftBorderColorInfo(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.LeftBorderColorInfo);
            }
        }

        public CellBorderLineStyle LeftBorderStyle
        {
            get {
                this.Verify();
                return _leftBorderStyle;
            }
            set
            {
                SetField<CellBorderLineStyle>((f, v) => f.SetLeftBorderStyle(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.LeftBorderStyle);
            }
        }

        public ExcelDefaultableBoolean Locked
        {
            get {
                this.Verify();
                return _locked;
            }
            set
            {
                SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetLocked, value, CellFormatValue.Locked);
            }
        }

        public WorkbookColorInfo RightBorderColorInfo
        {
            get {
                this.Verify();
                return _rightBorderColorInfo;
            }
            set
            {
                SetField<WorkbookColorInfo>((f, v) => f.SetRightBorderColorInfo(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.RightBorderColorInfo);
            }
        }

        public CellBorderLineStyle RightBorderStyle
        {
            get {
                this.Verify();
                return _rightBorderStyle;
            }
            set
            {
                SetField<CellBorderLineStyle>((f, v) => f.SetRightBorderStyle(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.RightBorderStyle);
            }
        }

        public int Rotation
        {
            get {
                this.Verify();
                return _rotation;
            }
            set
            {
                SetField<int>(SpreadsheetUtilities.SetRotation, value, CellFormatValue.Rotation);
            }
        }

        public ExcelDefaultableBoolean ShrinkToFit
        {
            get {
                this.Verify();
                return _shrinkToFit;
            }
            set
            {
                SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetShrinkToFit, value, CellFormatValue.ShrinkToFit);
            }
        }

        public Infragistics.Documents.Excel.WorkbookStyle Style
        {
            get {
                this.Verify();
                return _style;
            }
            set
            {
                SetField<Infragistics.Documents.Excel.WorkbookStyle>(SpreadsheetUtilities.SetStyle, value, CellFormatValue.Style);
            }
        }

        public WorkbookColorInfo TopBorderColorInfo
        {
            get {
                this.Verify();
                return _topBorderColorInfo;
            }
            set
            {
                SetField<WorkbookColorInfo>((f, v) => f.SetTopBorderColorInfo(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.TopBorderColorInfo);
            }
        }

        public CellBorderLineStyle TopBorderStyle
        {
            get {
                this.Verify();
                return _topBorderStyle;
            }
            set
            {
                SetField<CellBorderLineStyle>((f, v) => f.SetTopBorderStyle(v, true, f.Owner is RowColumnBase ? CellFormatValueChangedOptions.CauseDynamicReferenceInvalidation : CellFormatValueChangedOptions.None), value, CellFormatValue.TopBorderStyle);
            }
        }

        public VerticalCellAlignment VerticalAlignment
        {
            get {
                this.Verify();
                return _verticalAlignment;
            }
            set
            {
                SetField<VerticalCellAlignment>(SpreadsheetUtilities.SetVerticalAlignment, value, CellFormatValue.VerticalAlignment);
            }
        }

        public ExcelDefaultableBoolean WrapText
        {
            get {
                this.Verify();
                return _wrapText;
            }
            set
            {
                SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetWrapText, value, CellFormatValue.WrapText);
            }
        }

        /// <summary>
        /// Used by ToColor when converting WorkbookColorInfo values to Color; EmptyFormat returns
        /// null here.
        /// </summary>
        internal abstract Workbook Workbook
        {
            get;
        }

        #endregion // Public

        #endregion // Properties

        #region Methods

        #region Public

        public void SetFormatting(IWorksheetCellFormat source)
        {
            // Copies a whole source format with a single SetField call keyed CellFormatValue.All
            // rather than one call per property. As with the individual setters, the local cache
            // is not updated by this call.
            this.SetField<IWorksheetCellFormat>((f, v) => f.SetFormatting(v), source, CellFormatValue.All);
        }

        /// <summary>
        /// EmptyFormat throws NotSupportedException here; other subclasses define how a border set
        /// is applied to their range.
        /// </summary>
        public abstract void SetBorders(SpreadsheetCellRangeBorders borders, WorkbookColorInfo borderColor, CellBorderLineStyle borderStyle);

        #endregion // Public

        #region Internal

        /// <summary>
        /// Only the clean-to-dirty transition does anything. For example, after a read clears the
        /// flag, the first Dirty() sets it and raises one notification; further Dirty() calls are
        /// silent until the next read clears the flag again. Passing false marks the cache stale
        /// without notifying.
        /// </summary>
        internal void Dirty(bool sendChangeNotification = true)
        {
            if (_isDirty == false)
            {
                _isDirty = true;

                if (sendChangeNotification)
                {
                    SendChangeNotification();
                }
            }
        }

        internal void SendChangeNotification()
        {
            // Raises the change with an empty property name rather than naming any single
            // property, since a re-resolve may change every cached value at once.
            this.OnPropertyChanged(string.Empty);
        }

        #endregion // Internal

        #region Private

        /// <summary>
        /// Re-reads the whole resolved format at most once per dirty period; every getter in this
        /// class and in the nested font calls it first.
        /// </summary>
        private void Verify()
        {
            if (_isDirty)
            {
                // The flag is cleared before resolving. When the resolved source is this object,
                // as with EmptyFormat, SetFormattingImpl reads this object's own getters, which
                // call Verify again. Because the flag is already false, that inner call returns at
                // once instead of recursing.
                _isDirty = false;

                // A null resolved format falls back to the shared empty format, so
                // SetFormattingImpl is never given null from here.
                var resolvedFormat = this.GetResolvedFormat() ?? EmptyFormat.Instance;

                this.SetFormattingImpl(resolvedFormat);
            }
        }

        private void SetFormattingImpl(IWorksheetCellFormat source)
        {
            // Throws for a null source; Verify never passes null because of the fallback above.
            CoreUtilities.ValidateNotNull(source, nameof(source));

            _alignment            = source.Alignment;
            _bottomBorderColorInfo = source.BottomBorderColorInfo;
            _bottomBorderStyle    = source.BottomBorderStyle;
            _diagonalBorderColorInfo = source.DiagonalBorderColorInfo;
            _diagonalBorders      = source.DiagonalBorders;
            _diagonalBorderStyle  = source.DiagonalBorderStyle;
            _fill                 = source.Fill;
            _formatString         = source.FormatString;
            _indent               = source.Indent;
            _leftBorderColorInfo   = source.LeftBorderColorInfo;
            _leftBorderStyle      = source.LeftBorderStyle;
            _locked               = source.Locked;
            _rightBorderColorInfo  = source.RightBorderColorInfo;
            _rightBorderStyle     = source.RightBorderStyle;
            _rotation             = source.Rotation;
            _shrinkToFit          = source.ShrinkToFit;
            _style                = source.Style;
            _topBorderColorInfo    = source.TopBorderColorInfo;
            _topBorderStyle       = source.TopBorderStyle;
            _verticalAlignment    = source.VerticalAlignment;
            _wrapText             = source.WrapText;

            // The font is copied in the same pass, so format-level and font-level values always
            // come from one resolved source.
            _font.SetFontFormattingImpl(source.Font);
        }

        #endregion // Private

        #region Abstract

        /// <summary>
        /// May return null, in which case Verify uses EmptyFormat.Instance instead. EmptyFormat
        /// returns itself.
        /// </summary>
        protected abstract IWorksheetCellFormat GetResolvedFormat();

        /// <summary>
        /// Receives every write made through this class and its font. The setter delegate is
        /// applied to a WorksheetCellFormatProxy, and the property key identifies which value or
        /// group of values is changing.
        /// </summary>
        protected abstract void SetField<T>(Action<WorksheetCellFormatProxy, T> setter, T value, CellFormatValue property);

        #endregion // Abstract

        #endregion // Methods

        #region RangeWorksheetCellFormatFont Class

        /// <summary>
        /// Holds no dirty flag of its own; it relies entirely on the owning format's Verify and
        /// SetField.
        /// </summary>
        private class RangeWorksheetCellFormatFont : PropertyChangeNotifier, IWorkbookFont
        {
            #region Member Variables

            private ExcelDefaultableBoolean _bold;
            private WorkbookColorInfo _colorInfo;
            private int _height;
            private ExcelDefaultableBoolean _italic;
            private string _name;
            private ExcelDefaultableBoolean _strikeout;
            private FontSuperscriptSubscriptStyle _superscriptSubscriptStyle;
            private FontUnderlineStyle _underlineStyle;
            /// <summary>
            /// The owning format; its cache flag governs when these font fields are refreshed.
            /// </summary>
            private RangeWorksheetCellFormatBase _format;

            #endregion // Member Variables

            #region Constructors

            internal RangeWorksheetCellFormatFont(RangeWorksheetCellFormatBase format)
            {
                // Throws for a null owner, so every font always has a format to verify against and
                // write through.
                CoreUtilities.ValidateNotNull(format);
                _format = format;
            }

            #endregion // Constructors

            #region Properties

            #region Public

            public ExcelDefaultableBoolean Bold
            {
                get {
                    // Reading any font property may refresh the whole owning format, not just the
                    // font fields.
                    _format.Verify();
                    return _bold;
                }
                set
                {
                    // Font writes go through the owner's SetField with the matching Font* key, so
                    // they follow the same path as format writes and likewise leave the cached
                    // fields unchanged.
                    _format.SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetBold, value, CellFormatValue.FontBold);
                }
            }

            public WorkbookColorInfo ColorInfo
            {
                get {
                    _format.Verify();
                    return _colorInfo;
                }
                set
                {
                    _format.SetField<WorkbookColorInfo>(SpreadsheetUtilities.SetFontColor, value, CellFormatValue.FontColorInfo);
                }
            }

            public int Height
            {
                get {
                    _format.Verify();
                    return _height;
                }
                set
                {
                    _format.SetField<int>(SpreadsheetUtilities.SetFontSize, value, CellFormatValue.FontHeight);
                }
            }

            public ExcelDefaultableBoolean Italic
            {
                get {
                    _format.Verify();
                    return _italic;
                }
                set
                {
                    _format.SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetItalic, value, CellFormatValue.FontItalic);
                }
            }

            public string Name
            {
                get {
                    _format.Verify();
                    return _name;
                }
                set
                {
                    _format.SetField<string>(SpreadsheetUtilities.SetFontName, value, CellFormatValue.FontName);
                }
            }

            public ExcelDefaultableBoolean Strikeout
            {
                get {
                    _format.Verify();
                    return _strikeout;
                }
                set
                {
                    _format.SetField<ExcelDefaultableBoolean>(SpreadsheetUtilities.SetStrikeThrough, value, CellFormatValue.FontStrikeout);
                }
            }

            public FontSuperscriptSubscriptStyle SuperscriptSubscriptStyle
            {
                get {
                    _format.Verify();
                    return _superscriptSubscriptStyle;
                }
                set
                {
                    _format.SetField<FontSuperscriptSubscriptStyle>(SpreadsheetUtilities.SetSuperscriptSubscriptStyle, value, CellFormatValue.FontSuperscriptSubscriptStyle);
                }
            }

            public FontUnderlineStyle UnderlineStyle
            {
                get {
                    _format.Verify();
                    return _underlineStyle;
                }
                set
                {
                    _format.SetField<FontUnderlineStyle>(SpreadsheetUtilities.SetUnderline, value, CellFormatValue.FontUnderlineStyle);
                }
            }

            #endregion // Public

            #endregion // Properties

            #region Methods

            #region Public

            public void SetFontFormatting(IWorkbookFont source)
            {
                // Copies a whole source font as a single write keyed AllFontProperties; the lambda
                // forwards it to the proxy's own Font.SetFontFormatting.
                _format.SetField<IWorkbookFont>((f, v) => f.Font.SetFontFormatting(v), source, CellFormatValue.AllFontProperties);
            }

            #endregion // Public

            #region Internal

            /// <summary>
            /// In this class it is called only from SetFormattingImpl while the owner is refreshing
            /// its cache. It does not call Verify and does not raise change notifications.
            /// </summary>
            internal void SetFontFormattingImpl(IWorkbookFont source)
            {
                CoreUtilities.ValidateNotNull(source, nameof(source));

                _bold                     = source.Bold;
                _colorInfo                 = source.ColorInfo;
                _height                    = source.Height;
                _italic                   = source.Italic;
                _name                     = source.Name;
                _strikeout                = source.Strikeout;
                _superscriptSubscriptStyle = source.SuperscriptSubscriptStyle;
                _underlineStyle            = source.UnderlineStyle;
            }

            #endregion // Internal

            #endregion // Methods

            #region IWorkbookFont Members

            Color IWorkbookFont.Color
            {
                get
                {
                    // Reads ColorInfo, which verifies the owner, and converts it using the owning
                    // format's Workbook through the outer class's private ToColor.
                    return _format.ToColor(this.ColorInfo);
                }
                set
                {
                    // Strips alpha and converts through the outer ToColorInfo, then assigns
                    // through ColorInfo so the write reaches SetField like any other font change.
                    this.ColorInfo = ToColorInfo(value);
                }
            }

            #endregion // IWorkbookFont Members
        }

        #endregion // RangeWorksheetCellFormatFont Class

        #region EmptyFormat Class

        /// <summary>
        /// A read-only format used when no resolved format is available. It resolves to itself, so
        /// its values are the default field values.
        /// </summary>
        internal class EmptyFormat : RangeWorksheetCellFormatBase
        {
            #region Constructor

            /// <summary>
            /// Private so that Instance is the only object of this type.
            /// </summary>
            private EmptyFormat()
            {
            }

            #endregion // Constructor

            #region Properties

            #region Internal

            internal override Workbook Workbook
            {
                get { return null; }
            }

            #endregion // Internal

            #endregion // Properties

            #region Methods

            #region Protected

            protected override IWorksheetCellFormat GetResolvedFormat()
            {
                // Returning itself means Verify copies this object's fields onto themselves. Enum
                // and int fields therefore stay at their zero values and reference fields stay
                // null.
                return this;
            }

            #endregion // Protected

            #region Public

            public override void SetBorders(SpreadsheetCellRangeBorders borders, WorkbookColorInfo borderColor, CellBorderLineStyle borderStyle)
            {
                // Applying borders is not supported on the empty format.
                throw new NotSupportedException();
            }

            #endregion // Public

            #region Protected

            protected override void SetField<T>(Action<WorksheetCellFormatProxy, T> setter, T value, CellFormatValue property)
            {
                // Every setter inherited from the base throws here, including the font setters and
                // SetFormatting, because they all end in SetField.
                throw new NotSupportedException();
            }

            #endregion // Protected

            #endregion // Methods

            #region Members

            /// <summary>
            /// Shared by all callers of Verify; the base constructor gives it its own font object
            /// like any other instance.
            /// </summary>
            internal static readonly IWorksheetCellFormat Instance = new EmptyFormat();

            #endregion // Members
        }

        #endregion // EmptyFormat Class

        #region IWorksheetCellFormat Members

        /// <summary>
        /// The Color-typed border members convert the matching WorkbookColorInfo property each way.
        /// Reads go through the verifying getter and writes go through the SetField-based setter.
        /// </summary>
        Color IWorksheetCellFormat.BottomBorderColor
        {
            get
            {
                return ToColor(this.BottomBorderColorInfo);
            }
            set
            {
                this.BottomBorderColorInfo = ToColorInfo(value);
            }
        }

        Color IWorksheetCellFormat.DiagonalBorderColor
        {
            get
            {
                return ToColor(this.DiagonalBorderColorInfo);
            }
            set
            {
                this.DiagonalBorderColorInfo = ToColorInfo(value);
            }
        }

        /// <summary>
        /// Always true; passed unchanged to every WorksheetCellFormatData fill helper used below.
        /// </summary>
        private bool DoesReverseColorsForSolidFill
        {
            get
            {
                return true;
            }
        }

        FillPatternStyle IWorksheetCellFormat.FillPattern
        {
            get
            {
                // Derived from the current Fill on each read; no separate pattern value is cached.
                return Infragistics.Documents.Excel.WorksheetCellFormatData.GetFillPattern(this.Fill, this);
            }
            set
            {
                // A read-modify-write of the fill. It reads Fill (which verifies), builds a new
                // CellFill with the requested pattern and assigns it through the Fill setter, so
                // the change goes through SetField.
                this.Fill = Infragistics.Documents.Excel.WorksheetCellFormatData.UpdateFillPattern(this.Fill, value, this, this.DoesReverseColorsForSolidFill);
            }
        }

        Color IWorksheetCellFormat.FillPatternBackgroundColor
        {
            get
            {
                // The background and foreground getters differ only in the second argument, which
                // is true here and false for the foreground. The resulting WorkbookColorInfo is
                // converted with this format's Workbook.
                return ToColor(Infragistics.Documents.Excel.WorksheetCellFormatData.GetFileFormatFillPatternColor(this.Fill, true, false, this, this.DoesReverseColorsForSolidFill));
            }
            set
            {
                // Builds an updated CellFill from the current one and assigns it through Fill. The
                // true argument selects the same background side as the getter above.
                this.Fill = Infragistics.Documents.Excel.WorksheetCellFormatData.UpdatedFillPatternColor(this.Fill, value, true, this.DoesReverseColorsForSolidFill);
            }
        }

        Color IWorksheetCellFormat.FillPatternForegroundColor
        {
            get
            {
                return ToColor(Infragistics.Documents.Excel.WorksheetCellFormatData.GetFileFormatFillPatternColor(this.Fill, false, false, this, this.DoesReverseColorsForSolidFill));
            }
            set
            {
                // Same as the background setter except that the flag is false, so the foreground
                // side of the fill is updated.
                this.Fill = Infragistics.Documents.Excel.WorksheetCellFormatData.UpdatedFillPatternColor(this.Fill, value, false, this.DoesReverseColorsForSolidFill);
            }
        }

        Color IWorksheetCellFormat.LeftBorderColor
        {
            get
            {
                return ToColor(this.LeftBorderColorInfo);
            }
            set
            {
                this.LeftBorderColorInfo = ToColorInfo(value);
            }
        }

        Color IWorksheetCellFormat.RightBorderColor
        {
            get
            {
                return ToColor(this.RightBorderColorInfo);
            }
            set
            {
                this.RightBorderColorInfo = ToColorInfo(value);
            }
        }

        Color IWorksheetCellFormat.TopBorderColor
        {
            get
            {
                return ToColor(this.TopBorderColorInfo);
            }
            set
            {
                this.TopBorderColorInfo = ToColorInfo(value);
            }
        }

        /// <summary>
        /// Conversion depends on the Workbook supplied by the subclass, which is null for
        /// EmptyFormat.
        /// </summary>
        private Color ToColor(WorkbookColorInfo colorInfo)
        {
            return WorkbookFontSnapshot.ToColor(colorInfo, this.Workbook);
        }

        internal static WorkbookColorInfo ToColorInfo(Color color)
        {
            // Alpha is removed before conversion, so two colours that differ only in alpha produce
            // the same WorkbookColorInfo.
            color = Utilities.RemoveAlphaChannel(color);
            return Utilities.ToColorInfo(color);
        }

        #endregion  // IWorksheetCellFormat Members
    }
}
