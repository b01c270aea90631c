using System;
using System.Collections.Generic;
using System.IO.Packaging;
using System.Linq;
using System.Text;
using Infragistics;
using Infragistics.Documents;
using Infragistics.Documents.Core;
using Infragistics.Documents.Core.Serialization.Xml;
using Infragistics.Documents.OfficeOpenXml;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.OfficeOpenXml.Word.PartManagers;
using Infragistics.Documents.RichText.Serialization;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
	internal sealed class RichTextDocumentPartManager : DocumentPartManager
	{
		#region Constructor

		private RichTextDocumentPartManager()
		{
			this._fieldInfos = new Stack<FieldInfo>();

			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/background", LoadBackgroundElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/document", LoadDocumentElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/drawing", LoadDrawingElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/drawing", LoadDrawingEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/body", LoadBodyElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/br", LoadBrElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/fldChar", LoadFldCharElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/gridCol", LoadGridColElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/hyperlink", LoadHyperlinkElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/hyperlink", LoadHyperlinkEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/ins", LoadInsElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/instrText", LoadInstrTextElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/object", LoadObjectElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/p", LoadPElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/p", LoadPEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/pict", LoadPictElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/pStyle", LoadPStyleElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/r", LoadRElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/r", LoadREndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/rStyle", LoadRStyleElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/sdt", LoadSdtElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/sdtContent", LoadSdtContentElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/sdtContent", LoadSdtContentEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/t", LoadTElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tbl", LoadTblElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tblGrid", LoadTblGridElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tblPrEx", LoadTblPrExElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tblStyle", LoadTblStyleElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tc", LoadTcElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tr", LoadTrElement, true);
			RichTextCommonPartHelpers.RegisterPPrLoadCallbacks(this);
			RichTextCommonPartHelpers.RegisterRPrLoadCallbacks(this);
			RichTextCommonPartHelpers.RegisterTblPrLoadCallbacks(this);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/wordprocessingml/main/tab", LoadTabElement, true);

			// Drawing specific elements.
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/anchor", LoadAnchorElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/anchor", LoadAnchorEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/cNvGraphicFramePr", LoadCNvGraphicFramePrElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/docPr", LoadDocPrElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/effectExtent", LoadEffectExtentElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/extent", LoadExtentElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/inline", LoadInlineElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/inline", LoadInlineEndElement, true);
			this.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/graphic", LoadGraphicEndElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hlinkClick", LoadHlinkClickElement, true);
		}

		#endregion Constructor

		#region Private/Internal Methods

		public override Dictionary<PartManagerBase, Int32> CreateTargetLoadPriorityDictionary()
		{
			return new Dictionary<PartManagerBase, Int32>()
			{
				{ RichTextThemePartManager.DocumentInstance,	0 },
				{ RichTextNumberingPartManager.Instance,		1 },
				{ RichTextStylesPartManager.Instance,			2 }
			};
		}

		protected override void InitializeForSerialization()
		{
			base.InitializeForSerialization();

			// Drawing objects need to be able to load the docx graphic (drawingml - currently images are only supported)
			DrawingPartManagerHelpers.RegisterLoadCallbacks(this);

			// Common map of shared CharacterSettings to the CharacterSettings to write for that particular serialization.
			this._sharedCharacterSettingsMap = new Dictionary<CharacterSettings, CharacterSettings>(RichTextObjectEqualityComparer<CharacterSettings>.Instance);

			// Common map of shared ParagraphSettings to the ParagraphSettings to write for that particular serialization.
			this._sharedParagraphSettingsMap = new Dictionary<ParagraphSettings, ParagraphSettings>(RichTextObjectEqualityComparer<ParagraphSettings>.Instance);

			// Common map of shared TableAreaCellSettings to the TableAreaCellSettings to write for that particular serialization.
			this._sharedTableAreaCellSettingsMap = new Dictionary<TableAreaCellSettings, TableAreaCellSettings>(RichTextObjectEqualityComparer<TableAreaCellSettings>.Instance);

			// Common map of shared TableCellSettings to the TableCellSettings to write for that particular serialization.
			this._sharedTableCellSettingsMap = new Dictionary<TableCellSettings, TableCellSettings>(RichTextObjectEqualityComparer<TableCellSettings>.Instance);

			// Common map of shared TableAreaRowSettings to the TableAreaRowSettings to write for that particular serialization.
			this._sharedTableAreaRowSettingsMap = new Dictionary<TableAreaRowSettings, TableAreaRowSettings>(RichTextObjectEqualityComparer<TableAreaRowSettings>.Instance);

			// Common map of shared TableRowSettings to the TableRowSettings to write for that particular serialization.
			this._sharedTableRowSettingsMap = new Dictionary<TableRowSettings, TableRowSettings>(RichTextObjectEqualityComparer<TableRowSettings>.Instance);
		}

		protected override WorkItem SaveCore(Object context)
		{
			DocumentRootNode rootNode;

			if ((rootNode = context as DocumentRootNode) == null)
				return null;

			// This is going to crawl the document node tree to fill up collections of resources we need to serialize out into their respective parts.
			SaveVisitor documentVisitor = new SaveVisitor(this);
			rootNode.Accept(documentVisitor);

			// Write out our document content
			RichTextWordDocumentManager documentManager = this.WordDocumentManager;
			Boolean shouldWriteSettingsPart = false;
			return Async.If(documentManager.ListWrappers.Any() || documentManager.ListTemplateWrappers.Any(), () => documentManager.CreatePart(RichTextNumberingPartManager.Instance, null, null))
				.Then(() =>
				{
					Boolean shouldWriteStylesPart = false;
					if (rootNode.Settings != null)
					{
						shouldWriteSettingsPart = true;
						if (rootNode.Settings.DefaultCharacterSettings != null ||
							rootNode.Settings.DefaultParagraphSettings != null)
						{
							shouldWriteStylesPart = true;
						}
					}

					if (!shouldWriteStylesPart)
						shouldWriteStylesPart = rootNode.Styles.Count != 0;

					return Async.If(shouldWriteStylesPart, () => documentManager.CreatePart(RichTextStylesPartManager.Instance, null, null));
				})
				.Then(() => Async.If(shouldWriteSettingsPart, () => documentManager.CreatePart(RichTextSettingsPartManager.Instance, rootNode.Settings, null)))
				.Then(() => documentManager.CreatePart(RichTextThemePartManager.DocumentInstance, null, null));
		}

		/// <summary>
		/// Method to create the RunNode and perform based on if content is unsupported - then we should only have a single run and needs to be created.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="parentNode"></param>
		/// <returns></returns>
		private static RunNode CreateRunNodeHelper(XmlPartManagerBase partManager, NodeBase parentNode)
		{
			if (partManager.IsInUnsupportedContentRegion)
			{
				Boolean haveCreatedRun = partManager.HaveCreatedRunInUnsupportedContentRegion;
				partManager.HaveCreatedRunInUnsupportedContentRegion = true;

				return RichTextObjectHelpers.CreateRunNodeForUnsupportedContent(GetWordDocumentManager(partManager).AssociatedDocument, parentNode, haveCreatedRun);
			}
			else
			{
				RunNode newRun = new RunNode();
				parentNode.ChildNodes.Add(newRun);
				return newRun;
			}
		}

		/// <summary>
		/// Gets the image dimensions to use when serializing out the image.
		/// </summary>
		public static RichTextSize GetImageRenderSize(ImageNode node)
		{
			RichTextSize? renderSize = RichTextObjectHelpers.GetImageNodeRenderSizeResolved(node, false);

			if (renderSize.HasValue)
				return renderSize.Value;
			else
			{
				if (node.Transform != null)
				{
					if (node.Transform.StretchSize.HasValue)
					{
						// If we have a valid stretch size we'll use that regardless.
						return node.Transform.StretchSize.Value;
					}
				}

				RichTextImage image = SerializationUtilities.GetImageToSerialize(node, true, true);

				if (image != null)
				{
					System.Windows.Size? imageDimensions = ImageDimensionsHelper.GetDimensions(image.GetData());

					if (imageDimensions.HasValue)
						return (RichTextSize)RichTextObjectHelpers.CalculateRenderSize(imageDimensions.Value, node.Cropping, node.Transform);
				}

				// Final fallback is 100 pixels.
				return new RichTextSize(new System.Windows.Size(100d, 100d));
			}
		}

		#region Load

		private static void LoadAnchorElement(XmlPartManagerBase partManager)
		{
			// We don't currently support positioning. Unsupported content so inline the image in where its originally declared.
			partManager.DocumentManager.OnUnsupportedContentDetected();
			partManager.EnterUnsupportedContentRegion();

			// <anchor />
			DrawingMLWordProcessingDrawing.ReadAnchorElement(
				partManager,
				out ST_WrapDistance? distT,
				out ST_WrapDistance? distB,
				out ST_WrapDistance? distL,
				out ST_WrapDistance? distR,
				out Boolean simplePos,
				out UInt32 relativeHeight,
				out Boolean behindDoc,
				out Boolean locked,
				out Boolean allowOverlap,
				out Boolean? alwaysRelative,
				out Boolean layoutInCell);

			partManager.ContextStack.Push(new GraphicsContainer(GraphicsContainerType.Anchor));
		}

		private static void LoadAnchorEndElement(XmlPartManagerBase partManager)
		{
			OnGraphicsContainerComplete(partManager);
			partManager.ExitUnsupportedContentRegion();
		}

		private static void LoadBackgroundElement(XmlPartManagerBase partManager)
		{
			// <background>
			WordProcessingMLMain.ReadBackgroundElement(
				partManager,
				out ST_HexColor? color,
				out ST_ThemeColor? themeColor,
				out ST_UcharHexNumber? themeTint,
				out ST_UcharHexNumber? themeShade);

			SerializationUtilities.GetSettingsAllocated(GetWordDocumentManager(partManager).DocumentRootNode).Background = RichTextCommonPartHelpers.ParseColorInfoValues(
				partManager,
				color,
				themeColor,
				themeTint,
				themeShade);
		}

		private static void LoadBodyElement(XmlPartManagerBase partManager)
		{
			// <body>
			DocumentBodyNode bodyNode = new DocumentBodyNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, bodyNode);
			GetWordDocumentManager(partManager).DocumentRootNode.ChildNodes.Add(bodyNode);
			partManager.ContextStack.Push(bodyNode);
		}

		private static void LoadBrElement(XmlPartManagerBase partManager)
		{
			RunNode run = partManager.ContextStack.Get<RunNode>();

			if (run == null)
				return;

			// <w:br>
			ST_BrType type = default;
			ST_BrClear clear = default;
			WordProcessingMLMain.ReadBrElement(partManager, ref type, ref clear);

			BreakNode breakNode = new BreakNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, breakNode);
			breakNode.BreakType = DocXUtilities.ToLineBreakType(type);
			breakNode.BreakClearMode = DocXUtilities.ToLineBreakClearMode(clear);
			run.ChildNodes.Add(breakNode);
			partManager.ContextStack.Push(breakNode);
		}

		private static void LoadCNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// <cNvGraphicFramePr>
			AttributeValue isSupported = partManager.XmlReadManager.CurrentElementAttributes.FirstOrDefault(v => v.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "http://schemas.infragistics.com/officeExtensions/isSupported");

			if (isSupported.Value == null ||
				ST_OnOff.ParseBool(isSupported.Value) == false)
			{
				// We can't support this so report back as unsupported.
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}
		}

		private static void LoadDocPrElement(XmlPartManagerBase partManager)
		{
			// <docPr>
			DrawingMLWordProcessingDrawing.ReadDocPrElement(partManager, out ST_DrawingElementId id, out String name, out String description, out Boolean hidden, out String relativeTitle);

			AttributeValue isSupported = partManager.XmlReadManager.CurrentElementAttributes.FirstOrDefault(v => v.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "http://schemas.infragistics.com/officeExtensions/isSupported");

			if (isSupported.Value == null ||
				ST_OnOff.ParseBool(isSupported.Value) == false)
			{
				// We can't support this so report back as unsupported.
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}
		}

		private static void LoadDocumentElement(XmlPartManagerBase partManager)
		{
			// <document>
			ST_ConformanceClass conformanceClass = default;
			WordProcessingMLMain.ReadDocumentElement(partManager, ref conformanceClass);
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, GetWordDocumentManager(partManager).DocumentRootNode);
		}

		private static void LoadDrawingElement(XmlPartManagerBase partManager)
		{
			RunNode run = partManager.ContextStack.Get<RunNode>();
		}

		private static void LoadDrawingEndElement(XmlPartManagerBase partManager)
		{
			// Check if we have a hyperlink context and if we pushed the unsupported region from setHlinkAttribute being present and unsupported.
			HyperlinkNode hyperlinkNode = partManager.ContextStack.Get<HyperlinkNode>();

			if (hyperlinkNode != null)
				TryExitUnsupportedContentRegion(partManager, hyperlinkNode);
		}

		private static void LoadEffectExtentElement(XmlPartManagerBase partManager)
		{
			// <effectExtent>
			GraphicsContainer graphicsContainer = partManager.ContextStack.Get<GraphicsContainer>();

			if (graphicsContainer == null)
				return;

			ST_Coordinate l = default, t = default, r = default, b = default;
			DrawingMLWordProcessingDrawing.ReadEffectExtentElement(partManager, ref l, ref t, ref r, ref b);
			graphicsContainer.RenderEffectsMargin = new RichTextMargin()
			{
				Left = new Extent(l.GetTwips(), ExtentUnitType.Twips),
				Top = new Extent(t.GetTwips(), ExtentUnitType.Twips),
				Right = new Extent(r.GetTwips(), ExtentUnitType.Twips),
				Bottom = new Extent(b.GetTwips(), ExtentUnitType.Twips)
			};
		}

		private static void LoadExtentElement(XmlPartManagerBase partManager)
		{
			// <extent>
			GraphicsContainer graphicsContainer = partManager.ContextStack.Get<GraphicsContainer>();

			if (graphicsContainer == null)
				return;

			DrawingMLWordProcessingDrawing.ReadExtentElement(partManager, out Int64 cx, out Int64 cy);
			graphicsContainer.RenderSize = new RichTextSize(new Extent(cx, ExtentUnitType.Emu), new Extent(cy, ExtentUnitType.Emu));
		}

		private static void LoadFldCharElement(XmlPartManagerBase partManager)
		{
			NodeBase parent = partManager.ContextStack.Get<NodeBase>();
			if (parent == null)
				return;

			// <fldChar>
			WordProcessingMLMain.ReadFldCharElement(partManager, out ST_FldCharType type, out Boolean dirty, out Boolean fldLock);

			// For now we just log a request that this has been detected.
			// This is not a supported element.
			if (dirty || fldLock)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}

			RichTextDocumentPartManager wordPartManager = (RichTextDocumentPartManager)partManager;
			switch (type)
			{
				case ST_FldCharType.begin:
					wordPartManager._fieldInfos.Push(new FieldInfo());
					break;
				case ST_FldCharType.end:
					if(wordPartManager._fieldInfos.Count > 0)
						wordPartManager._fieldInfos.Pop().OnContentSectionEnded(wordPartManager, parent);
					break;
				case ST_FldCharType.separate:
					if(wordPartManager._fieldInfos.Count > 0)
						wordPartManager._fieldInfos.Peek().OnHeaderSectionEnded(wordPartManager, parent);
					break;
			}
		}

		private static void LoadGraphicEndElement(XmlPartManagerBase partManager)
		{
			// </graphic>
			GraphicsContainer graphicsContainerForGraphic = partManager.ContextStack.Get<GraphicsContainer>();
			CT_GraphicalObject ctGraphicalObject = partManager.ContextStack.Get<CT_GraphicalObject>();

			if (graphicsContainerForGraphic == null || ctGraphicalObject == null)
				return;

			graphicsContainerForGraphic.GraphicalObject = ctGraphicalObject;
		}

		private static void LoadGridColElement(XmlPartManagerBase partManager)
		{
			TableGrid tableGrid = partManager.ContextStack.Get<TableGrid>();

			if (tableGrid == null)
				return;

			// <gridCol>
			WordProcessingMLMain.ReadGridColElement(partManager, out ST_TwipsMeasure width);
			TableColumn column = new TableColumn { Width = DocXUtilities.ToExtent(width) };
			tableGrid.Columns.Add(column);
		}

		private static void LoadHlinkClickElement(XmlPartManagerBase partManager)
		{
			RunNode run = partManager.ContextStack.Get<RunNode>();

			if (run == null)
				return;

			// <hlinkClick>
			DrawingMLMain.ReadHlinkClickElement(partManager,
				out var id,
				out var invalidUrl,
				out var action,
				out var tgtFrame,
				out var tooltip,
				out var history,
				out var highlightClick,
				out var endSound);

			if (id == null)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
				return;
			}

			if (!String.IsNullOrEmpty(invalidUrl) || !String.IsNullOrEmpty(action) || highlightClick || endSound)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}

			HyperlinkNode hyperlinkNode = LoadHyperlink(partManager, id, tgtFrame, tooltip, history);
			NodeBase parentNode = run.Parent;

			if (parentNode is HyperlinkNode)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
				return;
			}

			RunNode original = run;

			if (run.ChildNodes.Count == 0)
			{
				// If the node has no children then no point in making a copy.  Just point parent to the original.
				parentNode.ChildNodes.Remove(run);
			}
			else
			{
				// If the original run has children, we should maintain the existing run along with cloning with the same settings.
				run = (RunNode)run.Clone(false, false);
			}

			parentNode.ChildNodes.Add(hyperlinkNode);
			hyperlinkNode.ChildNodes.Add(run);

			Stack<Object> stack = new Stack<Object>();

			while (partManager.ContextStack.Current != original)
				stack.Push(partManager.ContextStack.Pop());

			partManager.ContextStack.Pop();
			partManager.ContextStack.Push(hyperlinkNode);
			partManager.ContextStack.Push(run);

			foreach (Object item in stack)
				partManager.ContextStack.Push(item);
		}

		private static HyperlinkNode LoadHyperlink(XmlPartManagerBase partManager, String id, String tgtFrame, String tooltip, Boolean history)
		{
			Boolean isSupportedHyperlink = true;
			if (!String.IsNullOrEmpty(tgtFrame))
			{
				// A target frame is not supported.
				isSupportedHyperlink = false;
			}

			HyperlinkNode hyperlinkNode = new HyperlinkNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, hyperlinkNode);

			if (id != null)
			{
				Uri uri = partManager.DocumentManager.GetRelationshipDataFromActivePart(id) as Uri;

				if (uri != null)
				{
					hyperlinkNode.Uri = uri.ToString();
				}
				else
				{
					isSupportedHyperlink = false;
				}
			}

			if (!isSupportedHyperlink)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
				partManager.EnterUnsupportedContentRegion();
				hyperlinkNode.CustomAttributes.Add(new NodeAttribute { Name = "IG_IsUnsupported" });
			}

			if (!String.IsNullOrEmpty(tooltip))
				hyperlinkNode.Tooltip = tooltip;

			hyperlinkNode.TrackHistory = history;
			return hyperlinkNode;
		}

		private static void LoadHyperlinkElement(XmlPartManagerBase partManager)
		{
			ParagraphNode paragraph = partManager.ContextStack.Get<ParagraphNode>();

			if (paragraph == null)
				return;

			// <hyperlink>
			WordProcessingMLMain.ReadHyperlinkElement(partManager,
				out String tgtFrame,
				out String tooltip,
				out String docLocation,
				out Boolean history,
				out String anchor,
				out String id);

			if (anchor != null ||
				docLocation != null)
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
				partManager.EnterUnsupportedContentRegion();
				return;
			}

			HyperlinkNode hyperlinkNode = LoadHyperlink(partManager, id, tgtFrame, tooltip, history);
			paragraph.ChildNodes.Add(hyperlinkNode);
			partManager.ContextStack.Push(hyperlinkNode);
		}

		private static void LoadHyperlinkEndElement(XmlPartManagerBase partManager)
		{
			HyperlinkNode node = partManager.ContextStack.Get<HyperlinkNode>();
			if (node == null)
			{
				partManager.ExitUnsupportedContentRegion();
				return;
			}

			TryExitUnsupportedContentRegion(partManager, node);
		}

		private static void LoadInlineElement(XmlPartManagerBase partManager)
		{
			// <inline>
			DrawingMLWordProcessingDrawing.ReadInlineElement(
				partManager,
				out ST_WrapDistance? distT,
				out ST_WrapDistance? distB,
				out ST_WrapDistance? distL,
				out ST_WrapDistance? distR);

			if ((distT.HasValue && (UInt32)distT.Value != 0) ||
				(distB.HasValue && (UInt32)distB.Value != 0) ||
				(distL.HasValue && (UInt32)distL.Value != 0) ||
				(distR.HasValue && (UInt32)distR.Value != 0))
			{
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}

			partManager.ContextStack.Push(new GraphicsContainer(GraphicsContainerType.Inline) { NodeId = DocXUtilities.GetNodeId(partManager) });
		}

		private static void LoadInlineEndElement(XmlPartManagerBase partManager)
		{
			OnGraphicsContainerComplete(partManager);
		}

		private static void LoadInsElement(XmlPartManagerBase partManager)
		{
			// <ins>
			// We cannot support Word track changes
			partManager.DocumentManager.OnUnsupportedContentDetected();
		}

		private static void LoadInstrTextElement(XmlPartManagerBase partManager)
		{
			NodeBase parent = partManager.ContextStack.Get<NodeBase>();
			if (parent == null)
				return;

			// <instrText>
			RichTextDocumentPartManager wordPartManager = (RichTextDocumentPartManager)partManager;
			WordProcessingMLMain.ReadInstrTextElement(partManager, out String instruction);

			if (wordPartManager._fieldInfos.Count == 0)
				return;

			wordPartManager._fieldInfos.Peek().AppendFieldInstructions(instruction);
		}

		/// <summary>
		/// When we hit this element we will add unsupported content image as a replacement if the runNode does not already have content in it. 
		/// </summary>
		private static void LoadNonTextualUnsupportedContentInRun(XmlPartManagerBase partManager)
		{
			partManager.DocumentManager.OnUnsupportedContentDetected();

			RunNode run = partManager.ContextStack.Get<RunNode>();
			if (run == null)
				return;

			RichTextDocument doc = GetWordDocumentManager(partManager).AssociatedDocument;

			if (doc != null && doc.UnsupportedContentHandlingMode == UnsupportedContentHandlingMode.SkipContent)
				return;

			ImageNode unsupportedNode = new ImageNode()
			{
				Image = RichTextObjectHelpers.GetUnsupportedImage()
			};

			run.ChildNodes.Add(unsupportedNode);
		}

		private static void LoadObjectElement(XmlPartManagerBase partManager)
		{
			// <object>
			WordProcessingMLMain.ReadObjectElement(partManager, out String dxaOrig, out String dyaOrig);
			LoadNonTextualUnsupportedContentInRun(partManager);
		}

		private static void LoadPElement(XmlPartManagerBase partManager)
		{
			// <p>
			NodeBase parentNode = partManager.ContextStack.Get<NodeBase>();
			if (parentNode == null)
				return;

			// Note: This private name value actually doesn't even exist in the OOXML
			// specs, but Word writes it out into the ooxml body indicating that a .doc,
			// when converted to OOXML, didn't have a mark at the end of it's last
			// paragraph.
			AttributeValue isUnclosedParagraphValue = partManager.XmlReadManager.CurrentElementAttributes.FirstOrDefault(v => v.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "http://schemas.infragistics.com/officeExtensions/unclosedParagraph");
			Boolean isUnclosedParagraph = !isUnclosedParagraphValue.IsEmpty && ST_OnOff.ParseBool(isUnclosedParagraphValue.Value);
			GetWordDocumentManager(partManager).IsLastParagraphMissingParagraphMark = isUnclosedParagraph;

			ParagraphNode paragraph = new ParagraphNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, paragraph);

			// Check if there is a hyperlink in progress from the last paragraph that we need to restore.
			RichTextDocumentPartManager wordPartManager = (RichTextDocumentPartManager)partManager;
			if (wordPartManager._hyperlinkNodeToCloneInNextParagraph != null)
			{
				wordPartManager._currentHyperlink = (HyperlinkNode)wordPartManager._hyperlinkNodeToCloneInNextParagraph.Clone(true, false);
				paragraph.ChildNodes.Add(wordPartManager._currentHyperlink);
				wordPartManager._hyperlinkNodeToCloneInNextParagraph = null;
			}
			parentNode.ChildNodes.Add(paragraph);
			partManager.ContextStack.Push(paragraph);
		}

		private static void LoadPEndElement(XmlPartManagerBase partManager)
		{
			RichTextDocumentPartManager wordPartManager = (RichTextDocumentPartManager)partManager;
			wordPartManager._hyperlinkNodeToCloneInNextParagraph = wordPartManager._currentHyperlink;
			wordPartManager._currentHyperlink = null;

			ParagraphNode paragraph = partManager.ContextStack.Get<ParagraphNode>();

			if (paragraph == null)
				return;

			if (paragraph.StyleId != null)
			{
				ParagraphStyle style = GetWordDocumentManager(partManager).DocumentRootNode.Styles[paragraph.StyleId] as ParagraphStyle;

				if (style != null)
				{
					// Reset our inline settings if they're the same as the base style we referenced.
					RichTextObjectHelpers.ResetMatchingProperties(style.ParagraphSettings, paragraph.Settings);

					// Do the same for our mark settings as they're properties too.
					RichTextObjectHelpers.ResetMatchingProperties(style.CharacterSettings, paragraph.MarkSettings);
				}
			}

			if (paragraph.HasCustomAttributes)
			{
				NodeAttribute informationalHighlightAttribute = paragraph.CustomAttributes.FirstOrDefault(a => a.Name == "IG_IsUnsupported");

				if (informationalHighlightAttribute != null)
				{
					paragraph.CustomAttributes.Remove(informationalHighlightAttribute);
					if (paragraph.ChildNodes.Count == 0 && paragraph.Parent != null)
					{
						paragraph.Parent.ChildNodes.Remove(paragraph);
					}
				}
			}
		}

		private static void LoadPictElement(XmlPartManagerBase partManager)
		{
			// <pict>
			LoadNonTextualUnsupportedContentInRun(partManager);
		}

		private static void LoadPStyleElement(XmlPartManagerBase partManager)
		{
			ParagraphNode paragraph = partManager.ContextStack.Get<ParagraphNode>();

			if (paragraph == null)
				return;

			// <pStyle>
			WordProcessingMLMain.ReadPStyleElement(partManager, out String styleId);
			paragraph.StyleId = styleId;
		}

		private static void LoadRElement(XmlPartManagerBase partManager)
		{
			// <r>
			NodeBase parent;
			RichTextDocumentPartManager wordPartManager = (RichTextDocumentPartManager)partManager;

			if (wordPartManager._currentHyperlink != null)
				parent = wordPartManager._currentHyperlink;
			else
			{
				parent = partManager.ContextStack.Get<NodeBase>();
				if (parent == null)
					return;
			}

			RunNode run = CreateRunNodeHelper(partManager, parent);
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, run);
			partManager.ContextStack.Push(run);
		}

		private static void LoadREndElement(XmlPartManagerBase partManager)
		{
			// <r>
			RunNode run = partManager.ContextStack.Get<RunNode>();

			if (run == null)
				return;

			if (run.StyleId != null)
			{
				CharacterStyle style = GetWordDocumentManager(partManager).DocumentRootNode.Styles[run.StyleId] as CharacterStyle;

				if (style != null)
				{
					// Reset our run settings if they're the same as the base style we referenced.
					RichTextObjectHelpers.ResetMatchingProperties(style.CharacterSettings, run.Settings);
				}
			}

			if (run.HasCustomAttributes)
			{
				NodeAttribute unsupportedCharacterAttribute = run.CustomAttributes.FirstOrDefault(a => a.Name == "HighlightAsUnsupported");

				if (unsupportedCharacterAttribute != null)
				{
					run.CustomAttributes.Remove(unsupportedCharacterAttribute);
					RichTextObjectHelpers.ApplyUnsupportedContentHighlight(GetWordDocumentManager(partManager).AssociatedDocument, run);
				}
			}
		}

		private static void LoadRStyleElement(XmlPartManagerBase partManager)
		{
			RunNode run = partManager.ContextStack.Get<RunNode>();

			if (run == null)
				return;

			// <rStyle>
			WordProcessingMLMain.ReadRStyleElement(partManager, out String styleId);
			run.StyleId = styleId;
		}

		private static void LoadSdtElement(XmlPartManagerBase partManager)
		{
			// <sdt>
			partManager.DocumentManager.OnUnsupportedContentDetected();
		}

		private static void LoadSdtContentElement(XmlPartManagerBase partManager)
		{
			partManager.DocumentManager.OnUnsupportedContentDetected();

			// <sdtContent>
			partManager.EnterUnsupportedContentRegion();
		}

		private static void LoadSdtContentEndElement(XmlPartManagerBase partManager)
		{
			// </sdtContent>
			partManager.ExitUnsupportedContentRegion();
		}

		public static void LoadTabElement(XmlPartManagerBase partManager)
		{
			RunNode run = partManager.ContextStack.Get<RunNode>();

			if (run != null)
			{
				// <tab> inside a run is a tab character.
				run.ChildNodes.Add(new TextNode() { Text = "\t" });
				return;
			}

			RichTextCommonPartHelpers.LoadTabElement(partManager);
		}

		private static void LoadTblElement(XmlPartManagerBase partManager)
		{
			NodeBase parent = partManager.ContextStack.Get<NodeBase>();

			if (parent == null)
				return;

			// <tbl>
			TableNode table = new TableNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, table);
			parent.ChildNodes.Add(table);
			partManager.ContextStack.Push(table);
		}

		private static void LoadTblGridElement(XmlPartManagerBase partManager)
		{
			TableNode table = partManager.ContextStack.Get<TableNode>();

			if (table == null)
				return;

			//<tblGrid>
			TableGrid tableGrid = new TableGrid();
			table.Grid = tableGrid;
			partManager.ContextStack.Push(tableGrid);
		}

		private static void LoadTblPrExElement(XmlPartManagerBase partManager)
		{
			// <tblPrEx>
			TableRowNode row = partManager.ContextStack.Get<TableRowNode>();

			if (row == null)
				return;

			TableRowSettingsExceptions table = new TableRowSettingsExceptions();
			partManager.ContextStack.Push(table);
			row.TableSettingsExceptions = table;
		}

		private static void LoadTblStyleElement(XmlPartManagerBase partManager)
		{
			TableNode table = partManager.ContextStack.Get<TableNode>();
			if (table == null)
				return;

			// <tblStyle>
			WordProcessingMLMain.ReadTblStyleElement(partManager, out String styleId);
			table.StyleId = styleId;
		}

		private static void LoadTcElement(XmlPartManagerBase partManager)
		{
			TableRowNode row = partManager.ContextStack.Get<TableRowNode>();
			if (row == null)
				return;

			// <tc>
			WordProcessingMLMain.ReadTcElement(partManager, out String id);
			TableCellNode cell = new TableCellNode();
			cell.Id = id;
			row.ChildNodes.Add(cell);
			partManager.ContextStack.Push(cell);
		}

		private static void LoadTElement(XmlPartManagerBase partManager)
		{
			RunNode parent = partManager.ContextStack.Get<RunNode>();
			if (parent == null)
				return;

			// <t>
			WordProcessingMLMain.ReadTElement(partManager, out String text);

			if (text == null)
				text = string.Empty;
			else
			{
				if (_resolvedTextBuilder == null)
					_resolvedTextBuilder = new StringBuilder();

				for (Int32 i = 0; i < text.Length; i++)
				{
					Char c = text[i];

					switch (c)
					{
						case '\n':
						case '\r':
							break;
						default:
							_resolvedTextBuilder.Append(c);
							break;
					}
				}

				if (_resolvedTextBuilder.Length != text.Length)
					text = _resolvedTextBuilder.ToString();

				_resolvedTextBuilder.Clear();
			}

			TextNode textNode = new TextNode() { Text = text };
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, textNode);
			parent.ChildNodes.Add(textNode);
		}

		private static void LoadTrElement(XmlPartManagerBase partManager)
		{
			TableNode table = partManager.ContextStack.Get<TableNode>();

			if (table == null)
				return;

			// <tr>
			WordProcessingMLMain.ReadTrElement(partManager, out ST_LongHexNumber? rsidRPr, out ST_LongHexNumber? rsidTr, out ST_LongHexNumber? rsidDel, out ST_LongHexNumber? rsidTrPr);
			TableRowNode row = new TableRowNode();
			RichTextCommonPartHelpers.ApplyIdToNode(partManager, row);
			table.ChildNodes.Add(row);
			partManager.ContextStack.Push(row);
		}

		/// <summary>
		/// Called when we hit </wp:inline> or </wp:anchor> and assigns Image to graphics container, all nodes
		/// are applied to the current node child list.
		/// </summary>
		private static void OnGraphicsContainerComplete(XmlPartManagerBase partManager)
		{
			GraphicsContainer graphicsContainer = partManager.ContextStack.Get<GraphicsContainer>();
			RunNode parent = partManager.ContextStack.Get<RunNode>();

			if (graphicsContainer == null || parent == null)
				return;

			if (graphicsContainer.GraphicalObject != null)
			{
				// Check for supported objects like images.
				DocXUtilities.UnpackageGraphicalObject(partManager, graphicsContainer.GraphicalObject, (n) =>
				{
					ImageNode image = n as ImageNode;

					if (image == null)
						return;

					// We need to keep the node id read from the container element.
					image.Id = graphicsContainer.NodeId;

					image.RenderEffectsMargin = graphicsContainer.RenderEffectsMargin;
					image.RenderSize = graphicsContainer.RenderSize;

					parent.ChildNodes.Add(image);
				});
				return;
			}

			// Report unsupported content.
			partManager.DocumentManager.OnUnsupportedContentDetected();
		}

		/// <summary>
		/// This method checks if we should pop the unsupported region for this node as well,
		/// because we've determined that it is unsupported based on preservation.
		/// </summary>
		/// <returns>True if we should exit and pop the unsupported context.</returns>
		private static Boolean TryExitUnsupportedContentRegion(XmlPartManagerBase partManager, NodeBase node)
		{
			if (node.HasCustomAttributes)
			{
				NodeAttribute informationalHighlightAttribute = node.CustomAttributes.FirstOrDefault(a => a.Name == "IG_IsUnsupported");

				if (informationalHighlightAttribute != null)
				{
					partManager.ExitUnsupportedContentRegion();
					node.CustomAttributes.Remove(informationalHighlightAttribute);
					return true;
				}
			}

			return false;
		}

		#endregion // Load

		#endregion // Private/Internal Methods

		#region Public Methods/Properties

		public static readonly RichTextDocumentPartManager Instance = new RichTextDocumentPartManager();

		#region _fieldInstructions Properties

		/// <summary>
		/// Common map of shared CharacterSettings to the CharacterSettings to write for that particular serialization.
		/// </summary>
		public Dictionary<CharacterSettings, CharacterSettings> SharedCharacterSettingsMap
		{
			get { return this._sharedCharacterSettingsMap; }
		}

		/// <summary>
		/// Common map of shared ParagraphSettings to the ParagraphSettings to write for that particular serialization.
		/// </summary>
		public Dictionary<ParagraphSettings, ParagraphSettings> SharedParagraphSettingsMap
		{
			get { return this._sharedParagraphSettingsMap; }
		}

		/// <summary>
		/// Common map of shared TableAreaCellSettings to the TableAreaCellSettings to write for that part
		/// </summary>
		public Dictionary<TableAreaCellSettings, TableAreaCellSettings> SharedTableAreaCellSettingsMap
		{
			get { return this._sharedTableAreaCellSettingsMap; }
		}

		/// <summary>
		/// Common map of shared TableAreaRowSettings to the TableAreaRowSettings to write for that part
		/// </summary>
		public Dictionary<TableAreaRowSettings, TableAreaRowSettings> SharedTableAreaRowSettingsMap
		{
			get { return this._sharedTableAreaRowSettingsMap; }
		}

		/// <summary>
		/// Common map of shared TableCellSettings to the TableCellSettings to write for that part.
		/// </summary>
		public Dictionary<TableCellSettings, TableCellSettings> SharedTableCellSettingsMap
		{
			get { return this._sharedTableCellSettingsMap; }
		}

		/// <summary>
		/// Common map of shared TableRowSettings to the TableRowSettings to write for that part.
		/// </summary>
		public Dictionary<TableRowSettings, TableRowSettings> SharedTableRowSettingsMap
		{
			get { return this._sharedTableRowSettingsMap; }
		}

		#endregion // _fieldInstructions Properties

		#region WordDocumentManager Property

		public RichTextWordDocumentManager WordDocumentManager
		{
			get { return GetWordDocumentManager(this); }
		}

		#endregion // WordDocumentManager Property

		private static RichTextWordDocumentManager GetWordDocumentManager(XmlPartManagerBase partManager)
		{
			return (RichTextWordDocumentManager)partManager.DocumentManager;
		}

		#endregion //Public Methods/Properties

		#region GraphicsContainerType enum

		private enum GraphicsContainerType : byte { Inline, Anchor }

		#endregion // GraphicsContainerType enum

		#region GraphicsContainer class

		private class GraphicsContainer
		{
			#region Properties

			public CT_GraphicalObject GraphicalObject { get; set; }
			public String NodeId { get; set; }
			public RichTextMargin? RenderEffectsMargin { get; set; }
			public RichTextSize? RenderSize { get; set; }
			public GraphicsContainerType Type { get; private set; }

			#endregion // Properties

			#region Constructor
			/// <summary>
			/// Initializes a new instance of the <see cref="GraphicsContainer"/> class.
			/// </summary>
			/// <param name="type">The type.</param>
			public GraphicsContainer(GraphicsContainerType type)
			{
				this.Type = type;
			}
			#endregion // Constructor
		}
		#endregion // GraphicsContainer class

		#region SaveVisitor class

		private class SaveVisitor : NodeTreeWalker
		{
			#region Fields

			private readonly RichTextWordDocumentManager _documentManager;
			private UInt32 _nextDrawingId;
			private UInt32 _nextPictureId;
			private readonly RichTextDocumentPartManager _partManager;
			private readonly Dictionary<RichTextImage, String> _savedImagesToRelationshipId;
			private readonly Dictionary<String, String> _savedImageUrisToRelationshipId;
			private readonly StringBuilder _textNodeBuffer;

			#endregion // Fields

			#region Constructor

			/// <summary>
			/// This saves out the body document.
			/// </summary>
			public SaveVisitor(RichTextDocumentPartManager partManager)
			{
				this._documentManager = partManager.WordDocumentManager;
				this._nextDrawingId = (UInt32)1;
				this._partManager = partManager;
				this._savedImagesToRelationshipId = new Dictionary<RichTextImage, String>();
				this._savedImageUrisToRelationshipId = new Dictionary<String, String>();
				this._textNodeBuffer = new StringBuilder();
			}

			#endregion // Constructor

			#region Public Methods

			public override void VisitBodyNode(DocumentBodyNode node)
			{
				// <body>
				WordProcessingMLMain.WriteBodyElement(_partManager);
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement();	// </body>
			}

			public override void VisitBreakNode(BreakNode node)
			{
				// <w:br>
				WordProcessingMLMain.WriteBrElement(_partManager, DocXUtilities.ToST_BrType(node.BreakType), DocXUtilities.ToST_BrClear(node.BreakClearMode));
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement();	// </w:br>
			}

			public override void VisitCellNode(TableCellNode node)
			{
				// <tc>
				WordProcessingMLMain.WriteTcElement(_partManager, node.Id);
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);
				RichTextCommonPartHelpers.SaveTableCellSettings(_partManager, node.Settings, true);

				this.VisitChildren(node);

				if (node.ChildNodes.Count == 0 ||
					!(node.ChildNodes[node.ChildNodes.Count - 1] is ParagraphNode))
				{
					// <p>
					WordProcessingMLMain.WritePElement(_partManager, null, null, null, null, null);
					_partManager.XmlWriteManager.WriteEndElement();	// </p>
				}

				_partManager.XmlWriteManager.WriteEndElement();	// </tc>
			}

			public override void VisitHyperlinkNode(HyperlinkNode node)
			{
				if (ShouldUseHlinkClickInImageDocPr(node))
				{
					// If this is a hyperlink directed to an image make sure we only serialize out
					// the image and not the hyperlink itself because we'll be saving out the relationship
					// info to the image above this and the child houses the image.
					base.VisitChildren(node);
					return;
				}

				// <hyperlink>
				this.WriteHyperlinkNodeStartElement(node);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement();	// </hyperlink>
			}

			public override void VisitImageNode(ImageNode node)
			{
				// <drawing>
				WordProcessingMLMain.WriteDrawingElement(this._partManager);

				// <w:anchor /> is not supported yet so we will always be <wp:inline>
				DrawingMLWordProcessingDrawing.WriteInlineElement(this._partManager, (ST_WrapDistance)0u, (ST_WrapDistance)0u, (ST_WrapDistance)0u, (ST_WrapDistance)0u);
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);

				// <x:extent>
				RichTextSize renderSize = GetImageRenderSize(node);
				DrawingMLWordProcessingDrawing.WriteExtentElement(this._partManager,
					(Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderSize.Width.Emus),
					(Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderSize.Height.Emus));
				_partManager.XmlWriteManager.WriteEndElement();	// </x:extent>

				// <x:effectExtent>
				if (node.RenderEffectsMargin.HasValue)
				{
					RichTextMargin renderEffectExtent = node.RenderEffectsMargin.Value;
					DrawingMLWordProcessingDrawing.WriteEffectExtentElement(this._partManager,
						ST_Coordinate.FromLong((Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderEffectExtent.Left.Emus)),
						ST_Coordinate.FromLong((Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderEffectExtent.Top.Emus)),
						ST_Coordinate.FromLong((Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderEffectExtent.Right.Emus)),
						ST_Coordinate.FromLong((Int64)Infragistics.Documents.Core.Utilities.MidpointRoundingAwayFromZero(renderEffectExtent.Bottom.Emus)));
					_partManager.XmlWriteManager.WriteEndElement();	// </x:effectExtent
				}

				// <x:docPr>
				String name = "Picture " + this._nextDrawingId.ToString();
				DrawingMLWordProcessingDrawing.WriteDocPrElement(
					this._partManager,
					(ST_DrawingElementId)(this._nextDrawingId++),
					name,
					null,
					false,
					null);

				// NOTE:    We have to serialize the drawingml <hyperlinkClick> element immediately - with <docPr> - because
				//          if we wait the relationship to the hyperlink target will not be recorded/findable.
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/isSupported", ST_OnOff.True.ToString());
				HyperlinkNode hyperlinkContainingNode = node.Parent.Parent as HyperlinkNode;
				if (hyperlinkContainingNode != null && ShouldUseHlinkClickInImageDocPr(hyperlinkContainingNode))
				{
					String tooltip = hyperlinkContainingNode.Tooltip ?? "";
					Boolean history = hyperlinkContainingNode.TrackHistory;
					String relId = hyperlinkContainingNode.Uri == null ? null : this._documentManager.CreateHyperlinkRelationship(new Uri(hyperlinkContainingNode.Uri, UriKind.RelativeOrAbsolute));
					DrawingMLMain.WriteHlinkClickElement(this._partManager, relId, "", "", "", tooltip, history, false, false);
					this._partManager.XmlWriteManager.WriteEndElement();
				}
				this._partManager.XmlWriteManager.WriteEndElement(); // </x:docPr>

				// <x:cNvGraphicFramePr>
				DrawingMLWordProcessingDrawing.WriteCNvGraphicFramePrElement(this._partManager);
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/isSupported", ST_OnOff.True.ToString());
				DrawingMLMain.WriteGraphicFrameLocksElement(this._partManager, false, false, false, true, false, false);
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/isSupported", ST_OnOff.True.ToString());
				this._partManager.XmlWriteManager.WriteEndElement(); // </x:cNvGraphicFramePr>

				this._partManager.XmlWriteManager.WriteEndElement(); // </x:inline>

				// <x:graphic>
				DrawingPartManagerHelpers.SaveGraphicElement(this._partManager, this.CreateCT_GraphicalObjectFromImage(node, renderSize));
				this._partManager.XmlWriteManager.WriteEndElement(); // </x:graphic>

				this._partManager.XmlWriteManager.WriteEndElement(); // </w:drawing>
			}

			public override void VisitParagraphNode(ParagraphNode node)
			{
				// <p> and <pPr>
				this.WriteParagraphNodeStartElement(node);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement(); // </p>
			}

			public override void VisitRootNode(DocumentRootNode node)
			{
				// <document>
				WordProcessingMLMain.WriteDocumentElement(this._partManager, this._partManager.DocumentManager.Conformance);
				_partManager.XmlWriteManager.WriteNamespaceDeclaration(IGOfficeExtensions.Instance, true);	// <mc:Ignorable></mc:Ignorable>
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);

				// <background>
				if (node.Settings != null &&
					node.Settings.Background != null)
				{
					ST_HexColor? color;
					ST_ThemeColor? themeColor;
					ST_UcharHexNumber? themeTint;
					ST_UcharHexNumber? themeShade;
					RichTextCommonPartHelpers.GetColorInfoValues(this._partManager, node.Settings.Background, out color, out themeColor, out themeTint, out themeShade);

					WordProcessingMLMain.WriteBackgroundElement(this._partManager,
						color,
						themeColor,
						themeTint,
						themeShade);
					_partManager.XmlWriteManager.WriteEndElement(); // </background>
				}

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement(); // </document>
			}

			public override void VisitRowNode(TableRowNode node)
			{
				// <tr>
				WordProcessingMLMain.WriteTrElement(this._partManager, null, null, null, null);
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);
				RichTextCommonPartHelpers.SaveTableSettings(this._partManager, node.TableSettingsExceptions, null, (partManager) => WordProcessingMLMain.WriteTblPrExElement(partManager), null, null);
				RichTextCommonPartHelpers.SaveTableRowSettings(this._partManager, node.Settings);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement();	// </tr>
			}

			public override void VisitRunNode(RunNode node)
			{
				// <r>
				this.WriteRunNodeStartElement(node);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement(); // </r>
			}

			public override void VisitTableNode(TableNode node)
			{
				// <tbl>
				WordProcessingMLMain.WriteTblElement(this._partManager);
				_partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);
				RichTextCommonPartHelpers.SaveTableSettings(this._partManager, node.Settings, node.StyleId, null, null, null);
				RichTextCommonPartHelpers.SaveTableGrid(this._partManager, node.Grid);

				this.VisitChildren(node);

				_partManager.XmlWriteManager.WriteEndElement();	// </tbl>
			}

			public override void VisitTextNode(TextNode node)
			{
				// <t>
				Boolean elementWritten = false;

				String s = node.Text;
				if (s != null)
				{
					Int32 i = 0, l = s.Length;
					while (i < l)
					{
						Char c = s[i];

						switch (c)
						{
							case '\t':
								this.WriteTElementFromBuffer(node, ref elementWritten);

								// <tab />
								WordProcessingMLMain.WriteTabElement(this._partManager);
								this._partManager.XmlWriteManager.WriteEndElement(); // </tab>
								break;
							default:
								this._textNodeBuffer.Append(c);
								break;
						}

						++i;
					}

					this.WriteTElementFromBuffer(node, ref elementWritten);
				}

				if (!elementWritten)
				{
					// Some word documents actually have empty <w:t></w:t> elements if there is no text in the run.
					WordProcessingMLMain.WriteTElement(this._partManager, string.Empty, null);
					this._partManager.XmlWriteManager.WriteEndElement(); // </t>
				}
			}

			public CT_GraphicalObject CreateCT_GraphicalObjectFromImage(ImageNode node, RichTextSize renderSize)
			{
				CT_Transform2D wordTransform = DocXUtilities.ToCT_Transform2D(node.Transform);
				if (wordTransform == null)
				{
					wordTransform = new CT_Transform2D();
					wordTransform.Extents = DocXUtilities.ToCT_PositiveSize2D(renderSize);
				}

				CT_GraphicalObject graphicalObject = new CT_GraphicalObject
				{
					GraphicData = new CT_GraphicalObjectData
					{
						Uri = DrawingMLPicture.Instance.GetNamespaceUri(this._partManager.DocumentManager.Conformance),
						ContentByStrictElementName = new List<Tuple<String, Object>>
						    {
						        Tuple.Create(DrawingMLPicture.Instance.pic, (Object)new CT_Picture
						            {
										NvPicPr = new CT_PictureNonVisual
										{
											CNvPr = new CT_NonVisualDrawingProps { Id = (ST_DrawingElementId)this._nextPictureId++, Name = "Image" },
											CNvPicPr = new CT_NonVisualPictureProperties()
										},
										BlipFill = new CT_BlipFillProperties
										{
											Blip = new CT_Blip { Embed = this.SaveImage(SerializationUtilities.GetImageToSerialize(node, true, true)).GetResult() , Link = this.SaveImageUri(SerializationUtilities.GetImageUriToSerialize(node, true, true)) },
											SrcRect = DocXUtilities.ToCT_RelativeRect(node.Cropping),
											FillMode = new CT_StretchInfoProperties { FillRect = new CT_RelativeRect() }
										},
										SpPr = new CT_ShapeProperties
										{
											Xfrm = wordTransform,
											Geom = new CT_PresetGeometry2D
											{
												Prst = ST_ShapeType.rect,
												AvLst = new CT_GeomGuideList()
											}
										}
						            }),
						    }
					}
				};

				return graphicalObject;
			}

			private WorkItem<String> SaveImage(RichTextImage image)
			{
				if (image == null)
					return null;

				String relationshipId;

				if (this._savedImagesToRelationshipId.TryGetValue(image, out relationshipId))
					return WorkItem.FromResult(relationshipId);

				// Map image type to the correct manager.
				ImagePartManagerBase imagePartManager;
				switch (image.Format)
				{
					case RichTextImageFormat.Bmp:
						imagePartManager = BmpPartManager.BmpInstance;
						break;
					case RichTextImageFormat.Dib:
						imagePartManager = BmpPartManager.DibInstance;
						break;
					case RichTextImageFormat.Emf:
						imagePartManager = EmfPartManager.Instance;
						break;
					case RichTextImageFormat.Gif:
						imagePartManager = GifPartManager.Instance;
						break;
					case RichTextImageFormat.Jpeg:
						imagePartManager = JpegPartManager.Instance;
						break;
					case RichTextImageFormat.Png:
						imagePartManager = PngPartManager.Instance;
						break;
					case RichTextImageFormat.Tiff:
						imagePartManager = TiffPartManager.Instance;
						break;
					case RichTextImageFormat.Wmf:
						imagePartManager = WmfPartManager.Instance;
						break;
					default:
						return null;
				}

				String path = imagePartManager.BaseWordPartName;
				ImageData imageData = new ImageData(imagePartManager.GetFormat(path), image.GetData().ToArray());

				imageData.Tag = image;

				return this._partManager.DocumentManager.CreatePart(imagePartManager, imageData, null)
					.Then(t =>
					{
						String id = t.GetResult().Item2;

						// Cache the relationship id so the same image is only saved once.
						this._savedImagesToRelationshipId[image] = id;
						return id;
					});
			}

			private String SaveImageUri(String imageUri)
			{
				if (imageUri == null)
					return null;

				Uri uri;

				Uri path;
				if (Uri.TryCreate(this._documentManager.GetLocalPath(), UriKind.Absolute, out path))
				{
					if (!Uri.TryCreate(path, imageUri, out uri))
						return null;
				}
				else
				{
					if (!Uri.TryCreate(imageUri, UriKind.Absolute, out uri))
						return null;
				}

				String relationshipId;

				if (!this._savedImageUrisToRelationshipId.TryGetValue(imageUri, out relationshipId))
				{
					relationshipId = this._partManager.DocumentManager.CreateExternalRelationship(uri, ImagePartManagerBase.GetImageRelationshipType(this._documentManager.Conformance));
					this._savedImageUrisToRelationshipId[imageUri] = relationshipId;
				}

				return relationshipId;
			}

			#region WriteNode methods

			private static Boolean ShouldUseHlinkClickInImageDocPr(HyperlinkNode hyperlinkNode)
			{
				if (hyperlinkNode.ChildNodes.Count != 1)
					return false;
				RunNode runNode = hyperlinkNode.ChildNodes[0] as RunNode;
				if (runNode == null || runNode.ChildNodes.Count != 1)
					return false;
				if (!(runNode.ChildNodes[0] is ImageNode))
					return false;
				return true;
			}

			private void WriteHyperlinkNodeStartElement(HyperlinkNode node)
			{
				// <hyperlink>
				String anchor = null;
				String tooltip = node.Tooltip;
				String docLocation = null;
				Boolean history = node.TrackHistory;
				String target = null;
				String id = node.Uri == null ? null : this._documentManager.CreateHyperlinkRelationship(new Uri(node.Uri, UriKind.RelativeOrAbsolute));
				WordProcessingMLMain.WriteHyperlinkElement(_partManager, anchor, tooltip, docLocation, history, target, id);
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);
			}

			private void WriteParagraphNodeStartElement(ParagraphNode node)
			{
				// <p>
				WordProcessingMLMain.WritePElement(this._partManager, null, null, null, null, null);
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);

				// Write the unclosed paragraph attribute if needed
				Boolean hasParagraphMark = SerializationUtilities.IsParagraphMarkSelected(node);
				if (!hasParagraphMark)
				{
					this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/unclosedParagraph", ST_OnOff.True.ToString());
				}

				// <pPr>
				RichTextCommonPartHelpers.SaveParagraphSettings(this._partManager, node.Settings, node.StyleId, node.MarkSettings, hasParagraphMark);
			}

			private void WriteRunNodeStartElement(RunNode node)
			{
				// <r>
				WordProcessingMLMain.WriteRElement(this._partManager, null, null, null);
				this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id);
				RichTextCommonPartHelpers.SaveCharacterSettings(this._partManager, node.Settings, node.StyleId);
			}

			#endregion // WriteNode methods

			private void WriteTElementFromBuffer(TextNode node, ref Boolean elementWritten)
			{
				if (this._textNodeBuffer.Length == 0)
					return;

				elementWritten = true;

				// <t>
				WordProcessingMLMain.WriteTElement(this._partManager, this._textNodeBuffer.ToString(), () => this._partManager.XmlWriteManager.WriteAttribute("http://schemas.infragistics.com/officeExtensions/nodeId", node.Id));
				this._partManager.XmlWriteManager.WriteEndElement(); // </t>
				
				this._textNodeBuffer.Clear();
			}

			#endregion //Public Methods
		}
		#endregion // SaveVisitor class

		#region FieldInfoSection enum
		private enum FieldInfoSection : byte { Header, Content, End }
		#endregion // FieldInfoSection enum

		#region FieldInfoType enum
		private enum FieldInfoType : byte { Unknown, Hyperlink }
		#endregion // FieldInfoType enum

		#region FieldInfo class
		private class FieldInfo
		{
			private FieldInfoType _currentType;
			private FieldInfoSection _currentSection;
			private String _fieldInstructions;
			private Boolean _hasUnsupportedContent;

			public void AppendFieldInstructions(String fieldInstructions)
			{
				if (_currentSection != FieldInfoSection.Header)
					return;

				_fieldInstructions += fieldInstructions;
			}

			public void OnContentSectionEnded(RichTextDocumentPartManager partManager, NodeBase currentOwner)
			{
				_currentSection = FieldInfoSection.End;

				if (_hasUnsupportedContent)
					partManager.ExitUnsupportedContentRegion();

				switch(_currentType)
				{
					case FieldInfoType.Hyperlink:
						// Any hyperlink context that was inside a w:hlinkClick element should no longer need its reference because it is actually
						// surrounding the w:drawing element and the metadata was preserved on the node at that time from the word:docPr parsing.
						partManager._currentHyperlink = null;

						// This is also true for any hyperlinks we had cloned across paragraph boundaries, so we must reset it too.
						partManager._hyperlinkNodeToCloneInNextParagraph = null;
						break;
				}
			}

			public void OnHeaderSectionEnded(RichTextDocumentPartManager partManager, NodeBase currentOwner)
			{
				_currentSection = FieldInfoSection.Content;
				if (_fieldInstructions == null)
				{
					OnUnsupportedContentDetected(partManager);
					return;
				}

				Field field = FieldParser.Parse(_fieldInstructions);
				if (field == null)
				{
					OnUnsupportedContentDetected(partManager);
					return;
				}

				if (field.Type == FieldType.Hyperlink)
					partManager._currentHyperlink = ProcessHyperlinkField((HyperlinkField)field, currentOwner);
				else
					OnUnsupportedContentDetected(partManager);
			}

			private HyperlinkNode ProcessHyperlinkField(HyperlinkField hyperlink, NodeBase currentOwner)
			{
				_currentType = FieldInfoType.Hyperlink;

				HyperlinkNode hyperlinkNode = new HyperlinkNode() { Tooltip = hyperlink.ScreenTip, Uri = hyperlink.Uri };
				ParagraphNode owner = currentOwner.GetAncestorNode<ParagraphNode>();
				if (owner != null)
					owner.ChildNodes.Add(hyperlinkNode);

				return hyperlinkNode;
			}

			private void OnUnsupportedContentDetected(RichTextDocumentPartManager partManager)
			{
				_hasUnsupportedContent = true;
				partManager.EnterUnsupportedContentRegion();
				partManager.DocumentManager.OnUnsupportedContentDetected();
			}
		}
		#endregion // FieldInfo class

		#region Variables

		#region _fieldInstructions Variables

		[ThreadStatic]
		private static StringBuilder _resolvedTextBuilder;

		#endregion // _fieldInstructions Variables

		private HyperlinkNode _currentHyperlink;
		private readonly Stack<FieldInfo> _fieldInfos;
		private HyperlinkNode _hyperlinkNodeToCloneInNextParagraph;
		private Dictionary<CharacterSettings, CharacterSettings> _sharedCharacterSettingsMap;
		private Dictionary<ParagraphSettings, ParagraphSettings> _sharedParagraphSettingsMap;
		private Dictionary<TableAreaCellSettings, TableAreaCellSettings> _sharedTableAreaCellSettingsMap;
		private Dictionary<TableCellSettings, TableCellSettings> _sharedTableCellSettingsMap;
		private Dictionary<TableAreaRowSettings, TableAreaRowSettings> _sharedTableAreaRowSettingsMap;
		private Dictionary<TableRowSettings, TableRowSettings> _sharedTableRowSettingsMap;

		#endregion // Variables
	}
}
