using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.Documents.RichText;
using Infragistics.Documents.RichText.Serialization;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal static partial class RichTextCommonPartHelpers
    {
        #region LoadJcElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:jc element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadJcElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            // w:jc is read with paragraph values when paragraph settings are in context, and with
            // table values otherwise. The value type differs between the two.
            if (ps != null)
            {
                ST_Jc val;
                WordProcessingMLMain.ReadJcElement(partManager, out val);

                ps.ParagraphAlignment = DocXUtilities.ToParagraphAlignment(val);

                return;
            }
            else
            {
                ST_JcTable tableVal;
                WordProcessingMLMain.ReadJcElement(partManager, out tableVal);

                var tableAlignment = DocXUtilities.ToTableAlignment(tableVal);

                // Table settings take precedence over row settings. With neither in context, the
                // value read is not stored.
                TableSettingsBase tableSettings = partManager.ContextStack.Get<TableSettingsBase>();
                if (tableSettings != null)
                {
                    tableSettings.Alignment = tableAlignment;
                    return;
                }
                else
                {
                    TableRowSettings rowSettings = partManager.ContextStack.Get<TableRowSettings>();
                    if (rowSettings != null)
                    {
                        rowSettings.Alignment = tableAlignment;
                        return;
                    }
                }
            }
        }
        #endregion // LoadJcElement

        #region LoadKeepLinesElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:keepLines element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadKeepLinesElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadKeepLinesElement(partManager, out val);

            ps.KeepLinesOnOnePage = val;

            return;
        }
        #endregion // LoadKeepLinesElement

        #region LoadKeepNextElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:keepNext element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadKeepNextElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadKeepNextElement(partManager, out val);

            ps.KeepWithNext = val;

            return;
        }
        #endregion // LoadKeepNextElement

        #region LoadKernElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:kern element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadKernElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            ST_HpsMeasure measure;
            WordProcessingMLMain.ReadKernElement(partManager, out measure);

            // w:kern is a half-point measure stored in twips; 28 half-points is 14 pt, or 280
            // twips.
            cs.FontKerning = new Extent(measure.GetTwips(), ExtentUnitType.Twips);
        }
        #endregion // LoadKernElement

        #region LoadLangElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:lang element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadLangElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            string langVal, lang1Val, lang2Val;
            WordProcessingMLMain.ReadLangElement(partManager, out langVal, out lang1Val, out lang2Val);

            // Any earlier language settings are replaced as a whole.
            cs.LanguageSettings = new LanguageSettings()
            {
                Language = langVal,
                EastAsia = lang1Val,
                ComplexScript = lang2Val
            };
        }
        #endregion // LoadLangElement

        #region LoadLeftElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:left element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadLeftElement(XmlPartManagerBase partManager)
        {
            ParagraphBorderSettings paragraphBorderSettings = partManager.ContextStack.Get<ParagraphBorderSettings>();
            // Outside w:pBdr, a w:left element is loaded as w:start, and only in Transitional
            // documents. Under other conformance classes it is ignored.
            if (paragraphBorderSettings == null)
            {
                if (partManager.DocumentManager.Conformance == ST_ConformanceClass.Transitional)
                {
                    // False skips the element-name check, since the element being read is w:left
                    // rather than w:start.
                    LoadStartElement(partManager, false);
                }

                return;
            }

            ST_Border val;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? borderWidth;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;

            WordProcessingMLMain.ReadLeftElement(partManager, out val, out color, out themeColor, out themeTint, out themeShade,
                out borderWidth, out space, out shadow, out frame);

            bool hasBeenPushedToCache;
            // For paragraph borders, left maps to the start side.
            paragraphBorderSettings.Left = ParseBorderValues(partManager, new BorderInfo(BorderSide.Start), val, color, themeColor,
                themeTint, themeShade, borderWidth, space, out hasBeenPushedToCache);
        }
        #endregion // LoadLeftElement

        #region LoadMirrorIndentsElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:mirrorIndents element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadMirrorIndentsElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadMirrorIndentsElement(partManager, out val);

            ps.MirrorIndents = val;
        }
        #endregion // LoadMirrorIndentsElement

        #region LoadNoProofElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:noProof element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadNoProofElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadNoProofElement(partManager, out val);

            cs.SuppressProofing = val;

        }
        #endregion // LoadNoProofElement

        #region LoadNoWrapElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:noWrap element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadNoWrapElement(XmlPartManagerBase partManager)
        {
            TableCellSettingsBase tableCellSettings = partManager.ContextStack.Get<TableCellSettingsBase>();
            if (tableCellSettings == null) return;
            bool val;
            WordProcessingMLMain.ReadNoWrapElement(partManager, out val);

            // Wrap is the inverse of w:noWrap: a true value means the cell does not wrap.
            tableCellSettings.Wrap = !val;

            return;
        }
        #endregion // LoadNoWrapElement

        #region LoadNumIdElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:numId element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadNumIdElement(XmlPartManagerBase partManager)
        {
            ST_DecimalNumber val;
            WordProcessingMLMain.ReadNumIdElement(partManager, out val);

            RichTextWordDocumentManager wordDocumentManager = GetWordDocumentManager(partManager);

            // Inside a list style, numId selects the list template. An id with no list wrapper
            // leaves the template unchanged.
            ListStyle listStyle = partManager.ContextStack.Get<ListStyle>();
            if (listStyle != null)
            {
                ListWrapper wrapper = wordDocumentManager.GetListWrapper(val);
                if (wrapper != null)
                    listStyle.Template = wrapper.ListTemplateWrapper.ListTemplate;

                return;
            }

            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings != null)
            {
                // In paragraph settings, numId is mapped to the document's list id.
                paragraphSettings.ListId = wordDocumentManager.GetListId(val);
            }
        }
        #endregion // LoadNumIdElement

        #region LoadNumPrElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:numPr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadNumPrElement(XmlPartManagerBase partManager)
        {
        }
        #endregion // LoadNumPrElement

        #region LoadOutlineElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:outline element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadOutlineElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadOutlineElement(partManager, out val);

            cs.Outline = val;

        }
        #endregion // LoadOutlineElement

        #region LoadOverflowPunctElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:overflowPunct element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadOverflowPunctElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadOverflowPunctElement(partManager, out val);

            ps.OverflowPunctuation = val;
        }
        #endregion // LoadOverflowPunctElement

        #region LoadPageBreakBeforeElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:pagebreakBefore element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadPageBreakBeforeElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadPageBreakBeforeElement(partManager, out val);

            ps.StartOnNextPage = val;

            return;
        }
        #endregion // LoadPageBreakBeforeElement

        #region LoadPBdrElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:pBdr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadPBdrElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            // Pushed so that the side elements inside w:pBdr find it. Its presence is what makes
            // w:left and w:right load as paragraph borders instead of w:start and w:end.
            ParagraphBorderSettings borderSettings = new ParagraphBorderSettings();
            partManager.ContextStack.Push((object)borderSettings);

            // Attached at once, even when no side elements follow.
            ps.Borders = borderSettings;

        }
        #endregion // LoadPBdrElement

        #region LoadPositionElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:position element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadPositionElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            ST_SignedHpsMeasure measure;
            WordProcessingMLMain.ReadPositionElement(partManager, out measure);

            // w:position is a signed half-point measure, so the sign is kept; -6 half-points is -3
            // pt, or -60 twips.
            cs.VerticalOffset = new Extent(measure.GetTwips(), ExtentUnitType.Twips);
        }
        #endregion // LoadPositionElement

        #region LoadPPrElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:pPr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadPPrElement(XmlPartManagerBase partManager)
        {
            // Inside a list style no paragraph settings object is created or pushed for this
            // element.
            if (partManager.ContextStack.Get<ListStyle>() != null) return;
            ParagraphSettings paragraphSettings = new ParagraphSettings();
            // The object is pushed before the child elements are read, so their handlers find it
            // through the context stack.
            partManager.ContextStack.Push(paragraphSettings);

            // An owner takes precedence over a table style. The end handler may later swap this
            // object for a shared instance or for null.
            IParagraphSettingsOwner paragraphSettingsOwner = partManager.ContextStack.Get<IParagraphSettingsOwner>();
            if ( paragraphSettingsOwner != null)
            {
                paragraphSettingsOwner.ParagraphSettings = paragraphSettings;

                return;
            }
            else
            {
                TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();
                if (tableStyle != null)
                {
                    // Paragraph settings in a table style apply to the entire-table area.
                    SerializationUtilities.GetAreaSettingsAllocated(tableStyle, TableArea.EntireTable).ParagraphSettings = paragraphSettings;

                    return;
                }
            }
        }
        #endregion // LoadPPrElement

        #region LoadPPrEndElement
        /// <summary>
        /// The delegate that implements the functionality of ending the load of the w:pPr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadPPrEndElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null) return;

            ParagraphSettings instanceToUse = paragraphSettings;
            // Settings equal to the default singleton carry nothing, so the owner gets null
            // instead of an object holding only defaults.
            if (RichTextObjectEqualityComparer<ParagraphSettings>.Instance.Equals(paragraphSettings, RichTextSingleton<ParagraphSettings>.Instance))
            {
                instanceToUse = null;
            }
            else
            {
                // Without a document part manager there is no shared map. The instance read stays
                // in place, and the reference check below returns.
                RichTextDocumentPartManager dpm = partManager as RichTextDocumentPartManager;
                Dictionary<ParagraphSettings, ParagraphSettings> paragraphSettingsMap = dpm != null ? dpm.SharedParagraphSettingsMap : null;
                // On a miss, TryGetValue sets instanceToUse to null, so it is restored before this
                // object becomes the shared one. Once in the map, an instance is held by every
                // paragraph whose settings match it, so it must not be changed afterwards.
                if (paragraphSettingsMap != null &&
                    paragraphSettingsMap.TryGetValue(instanceToUse, out instanceToUse) == false)
                {
                    instanceToUse = paragraphSettings;
                    paragraphSettingsMap.Add(paragraphSettings, paragraphSettings);
                }
                // The start handler already attached this exact object, so nothing needs
                // replacing. Only null or an earlier equal instance goes on to the owner.
                if (ReferenceEquals(instanceToUse, paragraphSettings))
                {
                    return;
                }
            }
            // The owner lookup follows the same order as in the start handler, so the replacement
            // lands where the original object was attached.
            IParagraphSettingsOwner paragraphSettingsOwner = partManager.ContextStack.Get<IParagraphSettingsOwner>();
            if (paragraphSettingsOwner != null)
            {
                paragraphSettingsOwner.ParagraphSettings = instanceToUse;

                return;
            }
            else
            {
                TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();
                if (tableStyle != null)
                {
                    TableAreaSettings settings = SerializationUtilities.GetAreaSettingsAllocated(tableStyle, TableArea.EntireTable);
                    settings.ParagraphSettings = instanceToUse;

                    // Clearing the paragraph settings can leave the entire-table area with only
                    // default values. The area entry is then removed instead of being kept as an
                    // empty object.
                    if (RichTextObjectEqualityComparer<TableAreaSettings>.Instance.Equals(settings, RichTextSingleton<TableAreaSettings>.Instance))
                    {
                        TableStyleAreaSpecificSettings areaSpecificSettings = SerializationUtilities.GetAreaSpecificSettingsAllocated(tableStyle);
                        areaSpecificSettings.SetAreaSettings(TableArea.EntireTable, null);
                    }

                    return;
                }
            }
        }
        #endregion // LoadPPrEndElement

        #region LoadRFontsElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:rFonts element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadRFontsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            ST_Hint? hint;
            string ascii, hAnsi, eastAsia, cs_unknown;
            ST_Theme? asciiTheme, hAnsiTheme, eastAsiaTheme, cs_unknownTheme;
            WordProcessingMLMain.ReadRFontsElement(partManager, out hint, out ascii, out hAnsi, out eastAsia, out cs_unknown,
                out asciiTheme, out hAnsiTheme, out eastAsiaTheme, out cs_unknownTheme);
            // A new FontSettings replaces any earlier one, and every slot is assigned, including
            // those whose attributes are absent.
            FontSettings fs = new FontSettings();
            cs.FontSettings = fs;

            fs.Ascii = CreateFont(ascii, asciiTheme);
            fs.ComplexScript = CreateFont(cs_unknown, cs_unknownTheme);
            fs.EastAsia = CreateFont(eastAsia, eastAsiaTheme);
            fs.HighAnsi = CreateFont(hAnsi, hAnsiTheme);
            fs.Hint = DocXUtilities.ToFontUsageHint(hint);
        }
        #endregion // LoadRFontsElement

        #region LoadRightElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:right element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadRightElement(XmlPartManagerBase partManager)
        {
            ParagraphBorderSettings paragraphBorderSettings = partManager.ContextStack.Get<ParagraphBorderSettings>();
            // Outside w:pBdr, a w:right element is loaded as w:end, and only in Transitional
            // documents. Under other conformance classes it is ignored.
            if (paragraphBorderSettings == null)
            {
                if (partManager.DocumentManager.Conformance == ST_ConformanceClass.Transitional)
                {
                    // False skips the element-name check, since the element being read is w:right
                    // rather than w:end.
                    LoadEndElement(partManager, false);
                }

                return;
            }

            ST_Border val;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? borderWidth;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;

            WordProcessingMLMain.ReadRightElement(partManager, out val, out color, out themeColor, out themeTint, out themeShade,
                out borderWidth, out space, out shadow, out frame);

            bool hasBeenPushedToCache;
            // For paragraph borders, right maps to the end side.
            paragraphBorderSettings.Right = ParseBorderValues(partManager, new BorderInfo(BorderSide.End), val, color, themeColor,
                themeTint, themeShade, borderWidth, space, out hasBeenPushedToCache);
        }
        #endregion // LoadRightElement

        #region LoadRPrElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:rPr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadRPrElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = new CharacterSettings();
            // The object is pushed before the child elements are read, so their handlers find it
            // through the context stack.
            partManager.ContextStack.Push(characterSettings);

            // An owner takes precedence over a table style. The end handler may later swap this
            // object for a shared instance or for null.
            ICharacterSettingsOwner characterSettingsOwner = partManager.ContextStack.Get<ICharacterSettingsOwner>();
            if (characterSettingsOwner != null)
            {
                characterSettingsOwner.CharacterSettings = characterSettings;
            }
            else
            {
                TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();
                if (tableStyle != null)
                {
                    // Character settings in a table style apply to the entire-table area.
                    SerializationUtilities.GetAreaSettingsAllocated(tableStyle, TableArea.EntireTable).CharacterSettings = characterSettings;
                }
                else
                {
                    // When paragraph settings are in context and there is no other owner, these
                    // settings become the formatting of the paragraph node's mark.
                    ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
                    if (ps != null)
                    {
                        ParagraphNode pn = partManager.ContextStack.Get<ParagraphNode>();
                        if (pn != null)
                        {
                            pn.MarkSettings = characterSettings;
                        }
                    }
                }
            }
        }
        #endregion // LoadRPrElement

        #region LoadRPrEndElement
        /// <summary>
        /// The delegate that implements the functionality of ending the load of the w:rPr element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadRPrEndElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            CharacterSettings instanceToUse = characterSettings;
            // Settings equal to the default singleton carry nothing, so the owner gets null
            // instead of an object holding only defaults.
            if ( RichTextObjectEqualityComparer<CharacterSettings>.Instance.Equals(characterSettings, RichTextSingleton<CharacterSettings>.Instance) )
            {
                instanceToUse = null;
            }
            else
            {
                // Without a document part manager there is no shared map. The instance read stays
                // in place, and the reference check below returns.
                RichTextDocumentPartManager dpm = partManager as RichTextDocumentPartManager;
                Dictionary<CharacterSettings, CharacterSettings> characterSettingsMap = dpm != null ? dpm.SharedCharacterSettingsMap : null;
                // On a miss, TryGetValue sets instanceToUse to null, so it is restored before this
                // object becomes the shared one. A shared instance is held by every run that
                // matches it and must not be changed afterwards.
                if (characterSettingsMap != null &&
                    characterSettingsMap.TryGetValue(instanceToUse, out instanceToUse) == false)
                {
                    instanceToUse = characterSettings;
                    characterSettingsMap.Add(characterSettings, characterSettings);
                }
                // The start handler already attached this exact object, so nothing needs
                // replacing.
                if (ReferenceEquals(instanceToUse, characterSettings))
                {
                    return;
                }
            }

            // The owner lookup follows the same order as in the start handler, so the replacement
            // lands where the original object was attached.
            ICharacterSettingsOwner characterSettingsOwner = partManager.ContextStack.Get<ICharacterSettingsOwner>();
            if (characterSettingsOwner != null)
            {
                characterSettingsOwner.CharacterSettings = instanceToUse;
            }
            else
            {
                TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();
                if (tableStyle != null)
                {
                    TableAreaSettings settings = SerializationUtilities.GetAreaSettingsAllocated(tableStyle, TableArea.EntireTable);
                    settings.CharacterSettings = instanceToUse;

                    // Clearing the character settings can leave the entire-table area with only
                    // default values. The area entry is then removed.
                    if (RichTextObjectEqualityComparer<TableAreaSettings>.Instance.Equals(settings, RichTextSingleton<TableAreaSettings>.Instance))
                    {
                        TableStyleAreaSpecificSettings areaSpecificSettings = SerializationUtilities.GetAreaSpecificSettingsAllocated(tableStyle);
                        areaSpecificSettings.SetAreaSettings(TableArea.EntireTable, null);
                    }
                }
            }
        }
        #endregion // LoadRPrEndElement

        #region LoadRtlElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:rtl element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadRtlElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadRtlElement(partManager, out val);

            cs.RightToLeft = val;

            return;
        }
        #endregion // LoadRtlElement

        #region LoadShadowElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:shadow element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadShadowElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadShadowElement(partManager, out val);
            cs.Shadow = val;
        }
        #endregion // LoadShadowElement

        #region LoadShdElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:shd element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadShdElement(XmlPartManagerBase partManager)
        {
            ST_Shd val;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeFill;
            ST_UcharHexNumber? themeFillShade;
            ST_HexColor? fillColor;
            ST_ThemeColor? themeFillTintColor;
            ST_UcharHexNumber? themeFillTint;
            ST_UcharHexNumber? themeFillTintShade;

            WordProcessingMLMain.ReadShdElement(partManager, out val, out color, out themeColor,
                out themeFill, out themeFillShade, out fillColor, out themeFillTintColor, out themeFillTint,
                out themeFillTintShade);

            // Shading is parsed before its target is known. If no matching settings are in
            // context, the value is discarded.
            Shading value = ParseShadingValues(partManager, val, color, themeColor, themeFill, themeFillShade, fillColor, themeFillTintColor,
                themeFillTint, themeFillTintShade);

            // Character settings are checked first, then paragraph, table-level and cell settings.
            // The first one found takes the value.
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings != null)
            {
                characterSettings.Shading = value;
                return;
            }

            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps != null)
            {
                ps.Shading = value;
                return;
            }

            TableLevelSettingsBase levelSettings = partManager.ContextStack.Get<TableLevelSettingsBase>();
            if (levelSettings != null)
            {
                levelSettings.Shading = value;
                return;
            }

            TableCellSettingsBase cellSettings = partManager.ContextStack.Get<TableCellSettingsBase>();
            if (cellSettings != null)
            {
                cellSettings.Shading = value;
                return;
            }
        }
        #endregion // LoadShdElement

        #region LoadSmallCapsElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:smallCaps element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSmallCapsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadSmallCapsElement(partManager, out val);

            cs.SmallCaps = val;
        }
        #endregion // LoadSmallCapsElement

        #region LoadSnapToGridElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:snapToGrid element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSnapToGridElement(XmlPartManagerBase partManager)
        {
            bool val;
            WordProcessingMLMain.ReadSnapToGridElement(partManager, out val);

            // This is associated with both paragraph as well as character settings; the latter
            // is applied when mark-only text occurs.
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            // Character settings are checked before paragraph settings, so only one of them
            // receives the value.
            if (cs != null)
            {
                cs.SnapToGrid = val;
                return;
            }

            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps != null)
            {
                ps.SnapToGrid = val;
                return;
            }
        }
        #endregion // LoadSnapToGridElement

        #region LoadSpacingElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:spacing element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSpacingElement(XmlPartManagerBase partManager)
        {
            // w:spacing has two forms. Under character settings it is one signed twips value.
            // Under paragraph settings it carries before, after and line attributes. Character
            // settings are checked first.
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs != null)
            {
                ST_SignedTwipsMeasure val;
                WordProcessingMLMain.ReadSpacingElement(partManager, out val);

                cs.Spacing = DocXUtilities.ToExtent(val);
                return;
            }

            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps != null)
            {
                ST_TwipsMeasure? before, after;
                ST_DecimalNumber? beforeLines, afterLines;
                bool? beforeAutospacing, afterAutospacing;
                ST_SignedTwipsMeasure? line;
                ST_LineSpacingRule? lineRule;
                WordProcessingMLMain.ReadSpacingElement(partManager, out before, out beforeLines, out beforeAutospacing, out after, out afterLines, out afterAutospacing, out line, out lineRule);

                ParagraphSpacingSettings pfs = new ParagraphSpacingSettings();
                // Each side combines its twips, line-count and auto-spacing attributes, and any of
                // them may be absent.
                pfs.AfterParagraph = ParseParagraphVerticalSpacingValues(after, afterLines, afterAutospacing);
                pfs.BeforeParagraph = ParseParagraphVerticalSpacingValues(before, beforeLines, beforeAutospacing);
                pfs.LineSpacing = ParseLineSpacingValues(line, lineRule);

                // A new spacing object replaces any earlier one as a whole.
                ps.Spacing = pfs;
                return;
            }
        }
        #endregion // LoadSpacingElement

        #region LoadStartElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:start element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadStartElement(XmlPartManagerBase partManager)
        {
            // Called for the w:start element itself, so the element name is verified.
            LoadStartElement(partManager, true);
        }
        /// <summary>
        /// The delegate that implements the functionality of loading the w:start element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        /// <param name="verifyElementName"></param>
        private static void LoadStartElement(XmlPartManagerBase partManager, bool verifyElementName)
        {
            // w:start is read as a border when table border settings are in context, and as a cell
            // margin otherwise. Borders are checked first.
            TableBorderSettingsBase borderSettings = partManager.ContextStack.Get<TableBorderSettingsBase>();
            if (borderSettings != null)
            {
                TableCellNode cellNode = partManager.ContextStack.Get<TableCellNode>();
                // This flag is true only when a TableCellNode is in context.
                bool specifiedAtTableLevel = cellNode != null;
                ST_Border val;
                ST_HexColor? color;
                ST_ThemeColor? themeColor;
                ST_UcharHexNumber? themeTint;
                ST_UcharHexNumber? themeShade;
                ST_EighthPointMeasure? borderWidth;
                ST_PointMeasure? space;
                bool? shadow, frame;

                WordProcessingMLMain.ReadStartElement(partManager, out val, out color, out themeColor, out themeTint, out themeShade,
                    out borderWidth, out space, out shadow, out frame, verifyElementName);

                var side = BorderSide.Start;
                bool hasBeenPushedToCache;
                borderSettings.Start = ParseBorderValues(partManager, new BorderInfo(side, specifiedAtTableLevel), val, color, themeColor,
                    themeTint, themeShade, borderWidth, space, out hasBeenPushedToCache);

                // When a border parsed under a cell node was pushed to the cache, the cell
                // settings record that the start border is used. With no TableCellSettings in
                // context, nothing is flagged.
                if (specifiedAtTableLevel && hasBeenPushedToCache)
                {
                    TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
                    if (cellSettings == null) return;
                    cellSettings.BorderResolutionFlags |= TableCellBorderResolutionFlags.BordersUsedAtCellStart;
                }

                return;
            }

            TableCellMargins cellMargins = partManager.ContextStack.Get<TableCellMargins>();
            if (cellMargins != null)
            {
                ST_MeasurementOrPercent val;
                ST_TblWidth type;
                // A cell margin is a width with a type, not a border.
                WordProcessingMLMain.ReadStartElement(partManager, out val, out type, verifyElementName);

                cellMargins.Start = ParseTableExtentValuesAsExtent(val, type);

                return;
            }
        }
        #endregion // LoadStartElement

        #region LoadStrikeElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:strike element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadStrikeElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            bool val;
            WordProcessingMLMain.ReadStrikeElement(partManager, out val);

            cs.StrikeThrough = val;

            return;
        }
        #endregion // LoadStrikeElement

        #region LoadSuppressAutoHyphensElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:suppressAutoHyphens element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSuppressAutoHyphensElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadSuppressAutoHyphensElement(partManager, out val);

            ps.SuppressAutoHyphens = val;

            return;
        }
        #endregion // LoadSuppressAutoHyphensElement

        #region LoadSuppressLineNumbersElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:suppressLineNumbers element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSuppressLineNumbersElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadSuppressLineNumbersElement(partManager, out val);

            ps.SuppressLineNumbers = val;

            return;
        }
        #endregion // LoadSuppressLineNumbersElement

        #region LoadSuppressOverlapElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:suppressOverlap element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSuppressOverlapElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings ps = partManager.ContextStack.Get<ParagraphSettings>();
            if (ps == null) return;
            bool val;
            WordProcessingMLMain.ReadSuppressOverlapElement(partManager, out val);

            ps.SuppressOverlap = val;

            return;
        }
        #endregion // LoadSuppressOverlapElement

        #region LoadSzCsElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:szCs element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSzCsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            ST_HpsMeasure val;
            WordProcessingMLMain.ReadSzCsElement(partManager, out val);

            // The complex-script size is in half-points; 24 half-points is 12 pt, stored as 240
            // twips.
            cs.ComplexScriptFontSize = new Extent(val.GetTwips(), ExtentUnitType.Twips);
        }
        #endregion // LoadSzCsElement

        #region LoadSzElement
        /// <summary>
        /// The delegate that implements the functionality of loading the w:sz element.
        /// </summary>
        /// <param name="partManager">The XmlPartManagerBase for the part.</param>
        private static void LoadSzElement(XmlPartManagerBase partManager)
        {
            CharacterSettings cs = partManager.ContextStack.Get<CharacterSettings>();
            if (cs == null) return;
            ST_HpsMeasure val;
            WordProcessingMLMain.ReadSzElement(partManager, out val);

            // w:sz is in half-points; 24 half-points is 12 pt, stored as 240 twips.
            cs.FontSize = new Extent(val.GetTwips(), ExtentUnitType.Twips);
        }
        #endregion // LoadSzElement
    }
}
