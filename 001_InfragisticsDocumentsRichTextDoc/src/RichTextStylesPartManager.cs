/*
 * Reads and writes the styles part of a Word document through one shared instance. The constructor
 * maps each wordprocessingml element name to a static loader callback. Each loader finds its
 * target object on the part manager's context stack, such as a style, the document settings, a
 * table area or border settings, and fills it from the element. The style, docDefaults and
 * tblStylePr loaders push a new object so that the elements nested inside them can find it. Saving
 * goes the other way: it walks the document root node's settings and style collection and writes
 * the styles root, an optional docDefaults block, then one style element per style, closing each
 * element explicitly after its children.
 */
using System.Linq;
using Infragistics.Documents.Core;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.OfficeOpenXml.Word.PartManagers;
using Infragistics.Documents.RichText.Serialization;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    /// <summary>
    /// Responsible for loading and saving the style settings of a Word Doc.x file.
    /// </summary>
    internal sealed class RichTextStylesPartManager : StylesPartManager
    {
        #region Public Members

            #region Properties

        /// <summary>
        /// Gets the singleton instance.
        /// </summary>
        public static readonly RichTextStylesPartManager Instance = new RichTextStylesPartManager();

        /// <summary>
        /// Gets the <see cref="RichTextWordDocumentManager"/> that this <see cref="XmlPartManagerBase"/> is associated with.
        /// </summary>
        public RichTextWordDocumentManager WordDocumentManager
        {
            // Casts the base DocumentManager on every access, so this only works when the part is
            // loaded or saved by a RichTextWordDocumentManager; any other manager type throws an
            // InvalidCastException.
            get { return RichTextStylesPartManager.GetWordDocumentManager(this); }
        }

            #endregion // Properties

        #endregion // Public Members

        #region Constructor

        /// <summary>
        /// The constructor is private, so Instance is the only object and these registrations run
        /// once for every load that uses this manager. Each call ties a namespace-qualified element
        /// name to the static loader that runs when that element is read.
        /// </summary>
        private RichTextStylesPartManager()
        {
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/aliases", LoadAliasesElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/autoRedefine", LoadAutoRedefineElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/basedOn", LoadBasedOnElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/docDefaults", LoadDocDefaultsElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/link", LoadLinkElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/locked", LoadLockedElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/name", LoadNameElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/next", LoadNextElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/pPrDefault", LoadPPrDefaultElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/qFormat", LoadQFormatElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/rPrDefault", LoadRPrDefaultElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/semiHidden", LoadSemiHiddenElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/style", LoadStyleElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/styles", LoadStylesElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tblStylePr", LoadTblStylePrElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tl2br", LoadTl2brElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tr2bl", LoadTr2blElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/uiPriority", LoadUIPriorityElement, true);
            this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/unhideWhenUsed", LoadUnhideWhenUsedElement, true);

            // Adds the paragraph, run and table property loaders from the common helpers alongside
            // the style-specific loaders registered above.
            RichTextCommonPartHelpers.RegisterPPrLoadCallbacks(this);
            RichTextCommonPartHelpers.RegisterRPrLoadCallbacks(this);
            RichTextCommonPartHelpers.RegisterTblPrLoadCallbacks(this);
        }

        #endregion // Constructor

        #region Base class overrides

        #region SaveCore

        /// <summary>
        /// Saves the state of the part managed by this object to the provided stream.
        /// </summary>
        /// <param name="context">Custom context passed along to the save operation.</param>
        /// <returns>Always <see langword="null"/>.</returns>
        protected override WorkItem SaveCore(object context)
        {
            // Opens the styles root element, which stays open until the last WriteEndElement in
            // this method, so every element written in between becomes its child.
            WordProcessingMLMain.WriteStylesElement(this);

            // Settings can be null when the document carries no defaults; in that case the whole
            // docDefaults block is skipped.
            DocumentRootNode drn = this.WordDocumentManager.DocumentRootNode;
            DocumentSettings settings = drn.Settings;

            if (settings != null)
            {
                // The docDefaults wrapper is written only if at least one default exists, so an
                // empty docDefaults element is never produced.
                if (settings.DefaultCharacterSettings != null || settings.DefaultParagraphSettings != null)
                {
                    // write the <w:docDefaults> element
                    WordProcessingMLMain.WriteDocDefaultsElement(this);

                    // Run defaults are written before paragraph defaults. Each block opens its
                    // wrapper, writes the settings inside it and then closes the wrapper itself.
                    if (settings.DefaultCharacterSettings != null)
                    {
                        // write the <w:rPrDefault> element
                        WordProcessingMLMain.WriteRPrDefaultElement(this);
                        RichTextCommonPartHelpers.SaveCharacterSettings(this, settings.DefaultCharacterSettings, null);
                        this.XmlWriteManager.WriteEndElement();
                    }

                    if (settings.DefaultParagraphSettings != null)
                    {
                        // write the <w:pPrDefault> element
                        WordProcessingMLMain.WritePPrDefaultElement(this);
                        RichTextCommonPartHelpers.SaveParagraphSettings(this, settings.DefaultParagraphSettings, null, null, true);
                        this.XmlWriteManager.WriteEndElement();
                    }

                    // Closes docDefaults before any style is written, so the style elements become
                    // its siblings instead of its children.
                    this.XmlWriteManager.WriteEndElement();
                }
            }

            // Styles are written in collection order; SaveStyle writes nothing for a style that is
            // not a paragraph, character, table or list style.
            foreach (RichTextStyleBase style in drn.Styles)
            {
                this.SaveStyle(style);
            }

            // </w:styles>
            this.XmlWriteManager.WriteEndElement();

            // No follow-up work item is returned, so saving this part is finished when this call
            // returns.
            return null;
        }

        #endregion // SaveCore

        #endregion // Base class overrides

        #region Element Loader Methods

        /// <summary>
        /// This loader and the other style-property loaders below look up a RichTextStyleBase on
        /// the context stack and return without reading when none is found, so the element's value
        /// is dropped.
        /// </summary>
        private static void LoadAliasesElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            string aliases;
            WordProcessingMLMain.ReadAliasesElement(partManager, out aliases);

            // Plain assignment, so if the element repeats, the last value read wins.
            style.Aliases = aliases;
        }

        private static void LoadAutoRedefineElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            bool autoRedefine;
            WordProcessingMLMain.ReadAutoRedefineElement(partManager, out autoRedefine);

            style.AutoRedefine = autoRedefine;
        }

        /// <summary>
        /// Stores only the referenced style's identifier as a string; it is not resolved to a style
        /// object here, so the base style can appear later in the part.
        /// </summary>
        private static void LoadBasedOnElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            string baseStyleId;
            WordProcessingMLMain.ReadBasedOnElement(partManager, out baseStyleId);

            style.BasedOn = baseStyleId;
        }

        /// <summary>
        /// Defaults are taken only when the part being read has the main document content type;
        /// otherwise IgnoreChildrenMarker is pushed in place of a settings object.
        /// </summary>
        private static void LoadDocDefaultsElement(XmlPartManagerBase partManager)
        {
            if (partManager.DocumentManager.ParentPartStack.Peek().ContentType != "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml")
            {
                partManager.ContextStack.Push(IgnoreChildrenMarker.Instance);
                return;
            }

            // Reuses the existing settings or creates them on first need, then pushes them so the
            // rPrDefault and pPrDefault loaders can find them through
            // ContextStack.Get<DocumentSettings>.
            DocumentRootNode drn = GetWordDocumentManager(partManager).DocumentRootNode;
            if (drn.Settings == null)
                drn.Settings = new DocumentSettings();

            partManager.ContextStack.Push(drn.Settings);
        }

        /// <summary>
        /// The linked style is kept as an identifier string, in the same way as basedOn.
        /// </summary>
        private static void LoadLinkElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            string linkedId;
            WordProcessingMLMain.ReadLinkElement(partManager, out linkedId);

            style.LinkedStyle = linkedId;
        }

        private static void LoadLockedElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            bool hidden;
            WordProcessingMLMain.ReadLockedElement(partManager, out hidden);

            style.IsLocked = hidden;
        }

        private static void LoadNameElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            string name;
            WordProcessingMLMain.ReadNameElement(partManager, out name);

            style.Name = name;
        }

        /// <summary>
        /// next is kept only for paragraph styles. When the context holds a table style, the loader
        /// logs a debugger message and drops the value; in any other context it returns without a
        /// message.
        /// </summary>
        private static void LoadNextElement(XmlPartManagerBase partManager)
        {
            ParagraphStyle para = partManager.ContextStack.Get<ParagraphStyle>();

            if (para == null)
            {
                var tableStyle = partManager.ContextStack.Get<TableStyle>();

                if (tableStyle != null)
                {
                    Utilities.LogDebuggerError("Table style next values are currently unsupported.");
                }

                return;
            }

            string nextId;
            WordProcessingMLMain.ReadNextElement(partManager, out nextId);
            
            para.NextParagraphStyleId = nextId;
        }

        /// <summary>
        /// Reads no attributes. It replaces any existing DefaultParagraphSettings with a new object
        /// whose spacing is preset to zero points after the paragraph and a line spacing of 1.
        /// </summary>
        private static void LoadPPrDefaultElement(XmlPartManagerBase partManager)
        {
            DocumentSettings settings = partManager.ContextStack.Get<DocumentSettings>();

            if (settings == null)
                return;

            settings.DefaultParagraphSettings = new ParagraphSettings()
            {
                Spacing = new ParagraphSpacingSettings()
                {
                    AfterParagraph = new ParagraphVerticalSpacing(new Extent(0, ExtentUnitType.Point)),
                    LineSpacing = new LineSpacing(1f)
                }
            };
        }

        private static void LoadQFormatElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            bool hidden;
            WordProcessingMLMain.ReadQFormatElement(partManager, out hidden);

            style.IsPrimary = hidden;
        }

        /// <summary>
        /// Replaces any existing default character settings with an empty object; nothing is read
        /// from the element itself at this point.
        /// </summary>
        private static void LoadRPrDefaultElement(XmlPartManagerBase partManager)
        {
            DocumentSettings settings = partManager.ContextStack.Get<DocumentSettings>();

            if (settings == null)
                return;

            settings.DefaultCharacterSettings = new CharacterSettings();
        }

        /// <summary>
        /// semiHidden can only move a Visible style to HiddenWhenNotInUse. A style that is already
        /// Hidden stays Hidden, and a false value never makes a style visible again.
        /// </summary>
        private static void LoadSemiHiddenElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            bool hidden;
            WordProcessingMLMain.ReadSemiHiddenElement(partManager, out hidden);

            if (hidden && style.DisplayMode == StyleDisplayMode.Visible)
                style.DisplayMode = StyleDisplayMode.HiddenWhenNotInUse;
        }

        /// <summary>
        /// As with docDefaults, a style element outside the main document part pushes
        /// IgnoreChildrenMarker instead of creating a style.
        /// </summary>
        private static void LoadStyleElement(XmlPartManagerBase partManager)
        {
            if (partManager.DocumentManager.ParentPartStack.Peek().ContentType != "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml")
            {
                partManager.ContextStack.Push(IgnoreChildrenMarker.Instance);
                return;
            }

            // These start at their default values before the reader fills them by reference.
            ST_StyleType stType = default(ST_StyleType);
            string styleId = default(string);
            bool isDefault = default(bool);
            bool isCustom = default(bool);
            WordProcessingMLMain.ReadStyleElement(partManager, ref stType, ref styleId, ref isDefault, ref isCustom);
            
            DocumentRootNode drn = GetWordDocumentManager(partManager).DocumentRootNode;

            RichTextStyleBase style;
            // Maps the XML style type to a model class. Any other type returns before anything is
            // added or pushed, so the element's children see only whatever context was already on
            // the stack.
            switch (stType)
            {
                case ST_StyleType.Paragraph:
                    style = new ParagraphStyle();
                    break;
                case ST_StyleType.Character:
                    style = new CharacterStyle();
                    break;
                case ST_StyleType.Table:
                    style = new TableStyle();
                    break;
                case ST_StyleType.Numbering:
                    style = new ListStyle();
                    break;
                default:
                    return;
            }

            style.IsCustom = isCustom;
            style.IsDefault = isDefault;
            style.Id = styleId;
            // The style is added to the document before its children are loaded; the later loaders
            // change this same instance through the context stack.
            drn.Styles.Add(style);

            partManager.ContextStack.Push(style);
        }

        private static void LoadStylesElement(XmlPartManagerBase partManager)
        {
        }

        /// <summary>
        /// Handles a conditional table-style block. It reads the override type, creates a new
        /// TableAreaSettings for the matching TableArea, stores it in the style through
        /// GetAreaSpecificSettingsAllocated and pushes it so nested elements can find it.
        /// </summary>
        private static void LoadTblStylePrElement(XmlPartManagerBase partManager)
        {
            // Returns when the context holds no table style, so a tblStylePr element is ignored in
            // every other context.
            TableStyle style = partManager.ContextStack.Get<TableStyle>();

            if (style == null)
                return;

            ST_TblStyleOverrideType overrideType = default(ST_TblStyleOverrideType);
            WordProcessingMLMain.ReadTblStylePrElement(partManager, ref overrideType);

            TableAreaSettings tblStyle = new TableAreaSettings();
            style.GetAreaSpecificSettingsAllocated().SetAreaSettings(overrideType.ToTableArea(), tblStyle);

            partManager.ContextStack.Push(tblStyle);
        }

        /// <summary>
        /// Diagonal borders apply only when TableCellBorderSettings is on the stack. isPartOfCell
        /// records whether a TableCellNode is also present and is passed to the border parser
        /// through BorderInfo.
        /// </summary>
        private static void LoadTl2brElement(XmlPartManagerBase partManager)
        {
            TableCellBorderSettings borders = partManager.ContextStack.Get<TableCellBorderSettings>();

            if (borders == null)
                return;

            bool isPartOfCell = partManager.ContextStack.Get<TableCellNode>() != null;

            // read in the raw values from the XML.
            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? size;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;

            WordProcessingMLMain.ReadTl2brElement(partManager, out border, out color, out themeColor, out themeTint, out themeShade, out size, out space, out shadow, out frame);
            bool borderSpecified;
            // The parsed border replaces any earlier value held for this diagonal side.
            borders.BottomRightToTopLeft = RichTextCommonPartHelpers.ParseBorderValues(partManager, new RichTextCommonPartHelpers.BorderInfo(BorderSide.BottomRightToTopLeft, isPartOfCell), border, color, themeColor, themeTint, themeShade, size, space, out borderSpecified);
        }

        /// <summary>
        /// Mirrors LoadTl2brElement for the other diagonal and writes its result to
        /// BottomLeftToTopRight.
        /// </summary>
        private static void LoadTr2blElement(XmlPartManagerBase partManager)
        {
            TableCellBorderSettings borders = partManager.ContextStack.Get<TableCellBorderSettings>();

            if (borders == null)
                return;

            bool isPartOfCell = partManager.ContextStack.Get<TableCellNode>() != null;

            // read in the raw values from the XML.
            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? size;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;

            WordProcessingMLMain.ReadTr2blElement(partManager, out border, out color, out themeColor, out themeTint, out themeShade, out size, out space, out shadow, out frame);
            bool borderSpecified;
            borders.BottomLeftToTopRight = RichTextCommonPartHelpers.ParseBorderValues(partManager, new RichTextCommonPartHelpers.BorderInfo(BorderSide.BottomLeftToTopRight, isPartOfCell), border, color, themeColor, themeTint, themeShade, size, space, out borderSpecified);
        }

        private static void LoadUIPriorityElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            ST_DecimalNumber priority = default(ST_DecimalNumber);
            WordProcessingMLMain.ReadUIPriorityElement(partManager, ref priority);

            // The priority is stored through an explicit int cast. SaveStyle treats 0 as unset, so
            // a loaded priority of 0 is not written back out.
            style.SortPriority = (int)priority;
        }

        /// <summary>
        /// The flag is assigned directly, so a false value clears any earlier true value.
        /// </summary>
        private static void LoadUnhideWhenUsedElement(XmlPartManagerBase partManager)
        {
            RichTextStyleBase style = partManager.ContextStack.Get<RichTextStyleBase>();

            if (style == null)
                return;

            bool unhideWhenUsed;
            WordProcessingMLMain.ReadUnhideWhenUsedElement(partManager, out unhideWhenUsed);

            style.UnhideWhenUsed = unhideWhenUsed;
        }

        #endregion // Element Loader Methods

        #region Element Saver Methods

        /// <summary>
        /// Writes one style element. It picks the XML type from the runtime class and writes each
        /// optional child only when it differs from its unset value: null strings, false flags,
        /// zero priority or Visible display mode. It then writes the property blocks for that kind
        /// of style and closes the style element. The child order is fixed by the order of the
        /// blocks below.
        /// </summary>
        private void SaveStyle(RichTextStyleBase style)
        {
            ParagraphStyle paraStyle = style as ParagraphStyle;
            CharacterStyle charStyle = style as CharacterStyle;
            TableStyle tableStyle = style as TableStyle;
            ListStyle listStyle = style as ListStyle;

            // write the <w:style> element
            ST_StyleType stType;
            // The checks run in the order paragraph, character, table, list. A class that matches
            // none returns before any element is opened, so the writer is left balanced.
            if (paraStyle != null)
            {
                stType = ST_StyleType.Paragraph;
            }
            else if (charStyle != null)
            {
                stType = ST_StyleType.Character;
            }
            else if (tableStyle != null)
            {
                stType = ST_StyleType.Table;
            }
            else if (listStyle != null)
            {
                stType = ST_StyleType.Numbering;
            }
            else
            {
                return;
            }

            // Opens the style element, which the final WriteEndElement of this method closes; each
            // child below closes its own element right after writing it.
            WordProcessingMLMain.WriteStyleElement(this, stType, style.Id, style.IsDefault, style.IsCustom);

            // write the <w:name> element
            if (style.Name != null)
            {
                WordProcessingMLMain.WriteNameElement(this, (string)style.Name);

                // </w:name>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:aliases> element
            if (style.Aliases != null)
            {
                WordProcessingMLMain.WriteAliasesElement(this, (string)style.Aliases);

                // </w:aliases>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:basedOn> element
            if (style.BasedOn != null)
            {
                WordProcessingMLMain.WriteBasedOnElement(this, style.BasedOn);

                // </w:basedOn>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:next> element
            // This needs to get written before the w:link element
            //  because this is ECMA004's ordering for <w:style> element's children elements.
            if (paraStyle != null && paraStyle.NextParagraphStyleId != null)
            {
                WordProcessingMLMain.WriteNextElement(this, (string)paraStyle.NextParagraphStyleId);

                // </w:next>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:link> element
            if (style.LinkedStyle != null)
            {
                WordProcessingMLMain.WriteLinkElement(this, style.LinkedStyle);

                // </w:link>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:autoRedefine> element
            if (style.AutoRedefine)
            {
                WordProcessingMLMain.WriteAutoRedefineElement(this, true);

                // </w:autoRedefine>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:hidden> element
            if (style.DisplayMode == StyleDisplayMode.Hidden)
            {
                // DisplayMode produces at most one of hidden or semiHidden, because the two checks
                // test different values; Visible writes neither.
                WordProcessingMLMain.WriteHiddenElement(this, true);

                // </w:hidden>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:uiPriority> element
            if (style.SortPriority != 0)
            {
                // A SortPriority of 0 is treated as unset and the element is left out.
                WordProcessingMLMain.WriteUIPriorityElement(this, (ST_DecimalNumber)style.SortPriority);

                // </w:uiPriority>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:semiHidden> element
            if (style.DisplayMode == StyleDisplayMode.HiddenWhenNotInUse)
            {
                WordProcessingMLMain.WriteSemiHiddenElement(this, true);

                // </w:semiHidden>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:unhideWhenUsed> element
            if (style.UnhideWhenUsed)
            {
                WordProcessingMLMain.WriteUnhideWhenUsedElement(this, true);

                // </w:unhideWhenUsed>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:qFormat> element
            if (style.IsPrimary)
            {
                WordProcessingMLMain.WriteQFormatElement(this, true);

                // </w:qFormat>
                this.XmlWriteManager.WriteEndElement();
            }

            // write the <w:locked> element
            if (style.IsLocked)
            {
                WordProcessingMLMain.WriteLockedElement(this, true);

                // </w:locked>
                this.XmlWriteManager.WriteEndElement();
            }

            // Paragraph styles write paragraph properties first and run properties second;
            // character styles write run properties only.
            if (paraStyle != null)
            {
                RichTextCommonPartHelpers.SaveParagraphSettings(this, paraStyle.ParagraphSettings, null, null, true);
                RichTextCommonPartHelpers.SaveCharacterSettings(this, paraStyle.CharacterSettings, null);
            }
            else if (charStyle != null)
            {
                RichTextCommonPartHelpers.SaveCharacterSettings(this, charStyle.CharacterSettings, null);
            }
            else if (listStyle != null)
            {
                // A list style writes paragraph properties only to carry the numbering id. It uses
                // the first list wrapper whose template StyleLink equals this style's Id, and
                // writes nothing when the template is null or no wrapper matches.
                if (listStyle.Template != null)
                {
                    var listWrapper = WordDocumentManager.ListWrappers
                        .Where(l => l.ListTemplateWrapper.StyleLink == listStyle.Id)
                        .FirstOrDefault();
                    if (listWrapper != null)
                    {
                        RichTextCommonPartHelpers.SaveParagraphSettings(this, null, listWrapper.NumId, null, null);
                    }
                }
            }
            else if (tableStyle != null)
            {
                // write them out in the order they appear in the ECMA004 schema so that we don't have to insert the elements later
                this.SaveTableAreaSettings(tableStyle, TableArea.WholeTable, false, tableStyle.RowsInBand, tableStyle.ColumnsInBand);

                // After WholeTable, which is written without a wrapper and with the band sizes,
                // every other area is visited in enum order, so the order of the tblStylePr blocks
                // follows the order of the TableArea values.
                foreach (TableArea area in SerializationUtilities.GetEnumValues<TableArea>())
                {
                    if (area != TableArea.WholeTable)
                    {
                        this.SaveTableAreaSettings(tableStyle, area, true);
                    }
                }
            }

            // </w:style>
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes the settings for one table area, wrapped in tblStylePr unless told otherwise.
        /// Band sizes are only passed for WholeTable; for other areas they default to null.
        /// </summary>
        private void SaveTableAreaSettings(TableStyle tableStyle, TableArea area, bool shouldWrapInTblStylePrElement = true, int? rowsInBand = null, int? columnsInBand = null)
        {
            TableAreaSettings tableAreaSettings = null;
            if (tableStyle.AreaSpecificSettings != null)
            {
                tableAreaSettings = tableStyle.AreaSpecificSettings.GetAreaSettings(area);
            }

            // Returns when there is nothing to write, so no empty tblStylePr wrapper is produced.
            // When rowsInBand or columnsInBand is non-null, output continues even if the area has
            // no settings.
            if (tableAreaSettings == null && rowsInBand == null && columnsInBand == null)
            {
                // No settings set for this area.
                return;
            }

            if (shouldWrapInTblStylePrElement)
            {
                WordProcessingMLMain.WriteTblStylePrElement(this, area.ToST_TblStyleOverrideType());
            }

            // With no area settings, only the band sizes are written through the table settings
            // helper.
            if (tableAreaSettings == null)
            {
                RichTextCommonPartHelpers.SaveTableSettings(this, null, null, null, rowsInBand, columnsInBand);
            }
            else
            {
                // The property groups are written in a fixed order: paragraph, run, table, row,
                // cell.
                RichTextCommonPartHelpers.SaveParagraphSettings(this, tableAreaSettings.ParagraphSettings, null, null, true);
                RichTextCommonPartHelpers.SaveCharacterSettings(this, tableAreaSettings.CharacterSettings, null);
                RichTextCommonPartHelpers.SaveTableSettings(this, tableAreaSettings.TableSettings, null, null, rowsInBand, columnsInBand);
                RichTextCommonPartHelpers.SaveTableRowSettings(this, tableAreaSettings.RowSettings);
                RichTextCommonPartHelpers.SaveTableCellSettings(this, tableAreaSettings.CellSettings, false);
            }

            // Closes the wrapper only when it was opened above, which keeps the writer's element
            // nesting balanced.
            if (shouldWrapInTblStylePrElement)
            {
                // </w:tblStylePr>
                this.XmlWriteManager.WriteEndElement();
            }
        }

        #endregion // Element Saver Methods

        #region Helper Methods

        /// <summary>
        /// Shared by the static loaders, which receive only the base part manager, and by the
        /// WordDocumentManager property.
        /// </summary>
        private static RichTextWordDocumentManager GetWordDocumentManager(XmlPartManagerBase partManager)
        {
            return (RichTextWordDocumentManager)partManager.DocumentManager;
        }

        #endregion // Helper Methods
    }
}
