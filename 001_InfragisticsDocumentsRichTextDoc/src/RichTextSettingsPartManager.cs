/*
 * Reads and writes the WordprocessingML settings part for the rich text document model. On load,
 * the constructor's callbacks handle each element. The settings element makes sure the document
 * root has a DocumentSettings and pushes it onto the context stack, and the tab stop and theme
 * font language callbacks then fetch it from that stack and fill it in. On save, the
 * DocumentSettings passed as context becomes a settings element holding a default tab stop and,
 * when present, a theme font language element.
 */
using Infragistics.Documents.Core;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.OfficeOpenXml.Word.PartManagers;
namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal sealed class RichTextSettingsPartManager : SettingsPartManager
    {
        public static readonly RichTextSettingsPartManager Instance =
            new RichTextSettingsPartManager();

        private RichTextSettingsPartManager()
        {
            RegisterOnElementLoadedCallback(
                "http://purl.oclc.org/ooxml/wordprocessingml/main/defaultTabStop", LoadDefaultTabStopElement, true);

            RegisterOnElementLoadedCallback(
                "http://purl.oclc.org/ooxml/wordprocessingml/main/settings", LoadSettingsElement, true);

            RegisterOnElementLoadedCallback(
                "http://purl.oclc.org/ooxml/wordprocessingml/main/themeFontLang", LoadThemeFontLangElement, true);
        }

        protected override WorkItem SaveCore(object context)
        {
            // A null context or one that is not a DocumentSettings writes nothing, and the method
            // returns null.
            var settings = context as DocumentSettings;
            if (settings == null)
                return null;

            // This opens the settings element, and the last WriteEndElement closes it. Each child
            // is written between them and closed by its own WriteEndElement, so removing any of
            // these calls would leave the XML unbalanced.
            WordProcessingMLMain.WriteSettingsElement(this);

            WordProcessingMLMain.WriteDefaultTabStopElement(
                this, DocXUtilities.ToST_TwipsMeasure(settings.DefaultTabStop));
            XmlWriteManager.WriteEndElement();

            // Theme font languages are optional, so a null value writes no element at all.
            if (settings.ThemeFontLanguageSettings != null)
            {
                WordProcessingMLMain.WriteThemeFontLangElement(
                    this,
                    settings.ThemeFontLanguageSettings.Language,
                    settings.ThemeFontLanguageSettings.EastAsia,
                    settings.ThemeFontLanguageSettings.ComplexScript);
                XmlWriteManager.WriteEndElement();
            }

            XmlWriteManager.WriteEndElement();

            return null;
        }

        private static void
            LoadDefaultTabStopElement(XmlPartManagerBase partManager)
        {
            var settings = partManager.ContextStack.Get<DocumentSettings>();
            // When no DocumentSettings is on the context stack, for example because the settings
            // element was not loaded first, the tab stop is skipped.
            if (settings == null)
                return;

            ST_TwipsMeasure tabStop = default(ST_TwipsMeasure);
            WordProcessingMLMain.ReadDefaultTabStopElement(partManager, ref tabStop);

            settings.DefaultTabStop = DocXUtilities.ToExtent(tabStop);
        }

        private static void
            LoadSettingsElement(XmlPartManagerBase partManager)
        {
            var documentManager      = GetWordDocumentManager(partManager);
            var documentRootNode = documentManager.DocumentRootNode;
            // An existing settings object is reused rather than replaced, so any values already on
            // the root are kept.
            if (documentRootNode.Settings == null)
                documentRootNode.Settings = new DocumentSettings();

            // Pushing the settings here is what lets the child element callbacks find it with
            // ContextStack.Get.
            partManager.ContextStack.Push(documentRootNode.Settings);
        }

        private static void
            LoadThemeFontLangElement(XmlPartManagerBase partManager)
        {
            var settings = partManager.ContextStack.Get<DocumentSettings>();
            if (settings == null)
                return;

            string language;
            string eastAsia;
            string complexScript;
            WordProcessingMLMain.ReadThemeFontLangElement(
                partManager, out language, out eastAsia, out complexScript);

            settings.ThemeFontLanguageSettings =
                new LanguageSettings
                {
                    Language = language,
                    EastAsia = eastAsia,
                    ComplexScript = complexScript
                };
        }

        public IRichTextWordDocumentManager WordDocumentManager
        {
            get { return GetWordDocumentManager(this); }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the part's document manager does not implement
        /// IRichTextWordDocumentManager.
        /// </summary>
        private static IRichTextWordDocumentManager
            GetWordDocumentManager(XmlPartManagerBase partManager)
        {
            return
                (IRichTextWordDocumentManager)partManager.DocumentManager;
        }
    }
}
