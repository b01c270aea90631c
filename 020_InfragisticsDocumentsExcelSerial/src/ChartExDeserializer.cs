/*
 * Static handlers that turn ChartEx XML elements into CT_ and ST_ model objects while a chart part
 * is read, each taking the part manager for the element being read. Most handlers fetch the object
 * of a fixed parent type with Get, create or read the child, attach it to a property or collection
 * of that parent, and, where the child has child elements of its own, Push it. Each pushed type
 * matches a type that later handlers request from Get. Handlers for elements that can sit under
 * several parents instead pass a list of candidate types to
 * SerializationUtils.GetISupportSetPropertyImpl and set the value under an ElementPropertyIds key.
 * When no parent is found, the handler returns and the element's data is attached nowhere, so
 * parents must be handled before their children.
 */
namespace Infragistics.Documents.Excel.Serialization.Excel2007
{
	using System;

	using Infragistics.Documents.Excel;
	using Infragistics.Documents.Excel.Charts;
	using Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
	using Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelDrawingMLPartManagers;
	using Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.SchemaDefinedPartManagers;
	using Infragistics.Documents.Excel.Serialization.XLSX;
	using Infragistics.Documents.Excel.Serialization.XLSX.DML;
	using Infragistics.Documents.Excel.Serialization.XLSX.DML.ChartEx;
	using Infragistics.Documents.Excel.Serialization.XLSX.OPC;
	using Infragistics.Documents.Excel.Serialization.XLSX.RelationshipTypes;
	using Infragistics.Documents.Excel.Serialization.XLSX.SchemaLoading.XmlParsing;
	using Infragistics.Documents.Excel.Serialization.XLSX.SchemaLoading.XmlParsing.Attributes;
	using Infragistics.Documents.Excel.Serialization.XLSX.SchemaLoading.Xsd;
	using Infragistics.Documents.Excel.Serialization.XLSX.Shared.Bases;
	using Infragistics.Documents.Excel.Serialization.XLSX.Shared.Parts;
	using Infragistics.Documents.Excel.Serialization.XLSX.Shared.PartManagers;
	using Infragistics.Documents.OfficeOpenXml;
	using Infragistics.Documents.OfficeOpenXml.Core;
	using Infragistics.Documents.OfficeOpenXml.Core.Meta;
	using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
	
#pragma warning disable 162, 219, 414
	
	partial class ChartExDeserializer
	{
		#region Methods

		#region LoadAxisId

		/// <summary>
		/// Adds one axis id to the current series; a series element with several axis id children
		/// collects them in document order in AxisIds.
		/// </summary>
		public static void LoadAxisId(Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			// The as-cast yields null for any part manager that is not an
			// ObjectModelChartExPartManager, and each handler in this class passes that value on
			// without checking it.
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// When no CT_Series is being built, the handler returns before reading anything, so
			// the axis id is never parsed or stored.
			CT_Series currentlyCreatedItem = Get<CT_Series>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// ST_AxisId.Read parses the value from the current element; duplicates are not
			// filtered, so a repeated id is added again.
			ST_AxisId axisId = ST_AxisId.Read(objectModelPartManager);
			currentlyCreatedItem.AxisIds.Add(axisId);
		}

		#endregion LoadAxisId

		#region LoadMinColor

		/// <summary>
		/// Creates an empty solid fill for the minimum colour of a value-colour set; the colour
		/// itself is filled in by handlers for the fill's child elements.
		/// </summary>
		public static void LoadMinColor(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColors currentlyCreatedItem = Get<CT_ValueColors>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// The fill starts empty and is assigned before being pushed, so the parent already
			// refers to the same object that later handlers fill in.
			CT_SolidColorFillProperties minColor = new CT_SolidColorFillProperties();
			currentlyCreatedItem.MinColor = minColor;

			// Pushed because the colour details are child elements that are handled after this
			// method returns.
			Push(objectModelPartManager, minColor);
		}

		#endregion LoadMinColor

		#region LoadMidColor

		/// <summary>
		/// Same pattern as LoadMinColor, but the new fill is stored in MidColor of the current
		/// CT_ValueColors.
		/// </summary>
		public static void LoadMidColor(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColors currentlyCreatedItem = Get<CT_ValueColors>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_SolidColorFillProperties midColor = new CT_SolidColorFillProperties();
			currentlyCreatedItem.MidColor = midColor;

			Push(objectModelPartManager, midColor);
		}

		#endregion LoadMidColor

		#region LoadMaxColor

		/// <summary>
		/// Same pattern as LoadMinColor, but the new fill is stored in MaxColor; a second
		/// max-colour element would replace the first.
		/// </summary>
		public static void LoadMaxColor(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColors currentlyCreatedItem = Get<CT_ValueColors>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_SolidColorFillProperties maxColor = new CT_SolidColorFillProperties();
			currentlyCreatedItem.MaxColor = maxColor;

			Push(objectModelPartManager, maxColor);
		}

		#endregion LoadMaxColor

		#region LoadMin

		/// <summary>
		/// Starts the minimum end of a value-colour position set; the position's number, percent or
		/// extreme value arrives later through child handlers.
		/// </summary>
		public static void LoadMin(Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColorPositions currentlyCreatedItem = Get<CT_ValueColorPositions>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// Min and Max share the CT_ValueColorEndPosition type, which is the only type
			// LoadExtremeValue accepts, while Mid uses CT_ValueColorMiddlePosition.
			CT_ValueColorEndPosition min = new CT_ValueColorEndPosition();
			currentlyCreatedItem.Min = min;

			// Pushed so that LoadNumber, LoadPercent and LoadExtremeValue, which all request
			// CT_ValueColorEndPosition, have a parent to attach to.
			Push(objectModelPartManager, min);
		}

		#endregion LoadMin

		#region LoadMid

		/// <summary>
		/// Starts the middle position; because it is a CT_ValueColorMiddlePosition,
		/// LoadExtremeValue finds no parent of its type for it.
		/// </summary>
		public static void LoadMid(Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColorPositions currentlyCreatedItem = Get<CT_ValueColorPositions>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_ValueColorMiddlePosition mid = new CT_ValueColorMiddlePosition();
			currentlyCreatedItem.Mid = mid;

			// Pushed so that LoadNumber and LoadPercent, whose candidate lists include
			// CT_ValueColorMiddlePosition, can attach their value to it.
			Push(objectModelPartManager, mid);
		}

		#endregion LoadMid

		#region LoadMax

		/// <summary>
		/// Mirror of LoadMin that stores the new end position in Max instead.
		/// </summary>
		public static void LoadMax(Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColorPositions currentlyCreatedItem = Get<CT_ValueColorPositions>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_ValueColorEndPosition max = new CT_ValueColorEndPosition();
			currentlyCreatedItem.Max = max;

			Push(objectModelPartManager, max);
		}

		#endregion LoadMax

		#region LoadExtremeValue

		/// <summary>
		/// Marks an end position (min or max) as using the extreme value; the object is attached
		/// but not pushed, so it takes no child data.
		/// </summary>
		public static void LoadExtremeValue(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_ValueColorEndPosition currentlyCreatedItem = Get<CT_ValueColorEndPosition>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_ExtremeValueColorPosition extremeValue = new CT_ExtremeValueColorPosition();
			// Assigning replaces any extreme value already set on the same end position.
			currentlyCreatedItem.ExtremeValue = extremeValue;
		}

		#endregion LoadExtremeValue

		#region LoadNumber

		/// <summary>
		/// Reads a numeric colour position and attaches it to whichever min, mid or max position is
		/// being built.
		/// </summary>
		public static void LoadNumber(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// Two candidate parent types are listed because a number element may appear under an
			// end position or under the middle position.
			Type[] typesToCheck = new Type[]
				{
					typeof(CT_ValueColorEndPosition),
					typeof(CT_ValueColorMiddlePosition),
				};

			double val;
			// The val attribute is read before any parent lookup, so it is parsed even when no
			// parent is later found.
			CT_NumberColorPosition.Read(objectModelPartManager, out val);

			// For example, a number element read under a min position with a val of 0.5 gives a
			// CT_NumberColorPosition with Val 0.5, stored on that position under ChartExNumber.
			CT_NumberColorPosition obj = new CT_NumberColorPosition
				{
					Val = val,
				};
			// The third argument is passed as false here, as in every other lookup in this class.
			ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl(objectModelPartManager, typesToCheck, false);
			// A null target means no candidate was found, and the parsed object is dropped.
			if (null != target)
				target.SetProperty(Infragistics.Documents.OfficeOpenXml.Core.ElementPropertyIds.ChartExNumber, obj);
		}

		#endregion LoadNumber

		#region LoadPercent

		/// <summary>
		/// Same flow as LoadNumber, but the value is a percentage position stored under the
		/// ChartExPercent key.
		/// </summary>
		public static void LoadPercent(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Type[] typesToCheck = new Type[]
				{
					typeof(CT_ValueColorEndPosition),
					typeof(CT_ValueColorMiddlePosition),
				};

			double val;
			// The value is read with CT_PercentageColorPosition.Read and passed on unchanged.
			CT_PercentageColorPosition.Read(objectModelPartManager, out val);

			CT_PercentageColorPosition obj = new CT_PercentageColorPosition
				{
					Val = val,
				};
			ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl(objectModelPartManager, typesToCheck, false);
			if (null != target)
				target.SetProperty(Infragistics.Documents.OfficeOpenXml.Core.ElementPropertyIds.ChartExPercent, obj);
		}

		#endregion LoadPercent

		#region LoadNumFmt

		/// <summary>
		/// Reads a number format and attaches it to the data labels, a single data label or an
		/// axis, whichever is being built.
		/// </summary>
		public static void LoadNumFmt(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// Three candidate parent types are listed because the same numFmt element is handled
			// under data labels, a single data label and an axis.
			Type[] typesToCheck = new Type[]
				{
					typeof(CT_DataLabels),
					typeof(CT_DataLabel),
					typeof(CT_Axis),
				};

			string formatCode;
			bool? sourceLinked;
			// sourceLinked is nullable, so an absent attribute stays null on the CT_NumberFormat
			// instead of becoming false.
			CT_NumberFormat.Read(objectModelPartManager, out formatCode, out sourceLinked);

			CT_NumberFormat obj = new CT_NumberFormat
				{
					FormatCode = formatCode,
					SourceLinked = sourceLinked,
				};
			ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl(objectModelPartManager, typesToCheck, false);
			if (null != target)
				target.SetProperty(Infragistics.Documents.OfficeOpenXml.Core.ElementPropertyIds.ChartExNumberFormat, obj);
		}

		#endregion LoadNumFmt

		#region LoadVisibility

		/// <summary>
		/// Reads which parts of a data label are shown and stores them on the data labels or data
		/// label being built.
		/// </summary>
		public static void LoadVisibility(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// Axes are not in this list, unlike LoadNumFmt, so a visibility element under an axis
			// finds no target and is dropped.
			Type[] typesToCheck = new Type[]
				{
					typeof(CT_DataLabels),
					typeof(CT_DataLabel),
				};

			bool? seriesName;
			bool? categoryName;
			bool? value;
			// Each flag stays null when its attribute is absent; Read's outputs come in the order
			// series name, category name, value, and are mapped by name into the initializer.
			CT_DataLabelVisibilities.Read(objectModelPartManager, out seriesName, out categoryName, out value);

			CT_DataLabelVisibilities obj = new CT_DataLabelVisibilities
				{
					Value = value,
					CategoryName = categoryName,
					SeriesName = seriesName,
				};
			ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl(objectModelPartManager, typesToCheck, false);
			if (null != target)
				target.SetProperty(Infragistics.Documents.OfficeOpenXml.Core.ElementPropertyIds.ChartExVisibility, obj);
		}

		#endregion LoadVisibility

		#region LoadSeparator

		/// <summary>
		/// Stores the text of a separator element on the data labels or data label being built.
		/// </summary>
		public static void LoadSeparator(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			Type[] typesToCheck = new Type[]
				{
					typeof(CT_DataLabels),
					typeof(CT_DataLabel),
				};

			// The separator is the element's text content, not an attribute, so it comes from
			// CurrentElementValue on the uncast part manager.
			string separator = partManager.XmlReadManager.CurrentElementValue;

			ISupportSetProperty target = SerializationUtils.GetISupportSetPropertyImpl(objectModelPartManager, typesToCheck, false);
			if (null != target)
				target.SetProperty(Infragistics.Documents.OfficeOpenXml.Core.ElementPropertyIds.ChartExSeparator, separator);
		}

		#endregion LoadSeparator

		#region LoadDataLabel

		/// <summary>
		/// Adds a data label for one point to the current data-labels collection and makes it the
		/// parent for its child elements.
		/// </summary>
		public static void LoadDataLabel(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// The lookup comes before reading, so with no CT_DataLabels parent the idx and pos
			// attributes are never parsed.
			CT_DataLabels currentlyCreatedItem = Get<CT_DataLabels>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			uint idx;
			ST_DataLabelPos? pos;
			// pos is nullable and stays null when the element carries no position attribute.
			CT_DataLabel.Read(objectModelPartManager, out idx, out pos);

			CT_DataLabel dataLabel = new CT_DataLabel
				{
					Idx = idx,
					Pos = pos,
				};

			// Labels are appended in document order; two labels with the same Idx are both kept.
			currentlyCreatedItem.DataLabels.Add(dataLabel);

			// Pushed so that LoadNumFmt, LoadVisibility and LoadSeparator, which all list
			// CT_DataLabel among their candidates, can target this label.
			Push(objectModelPartManager, dataLabel);
		}

		#endregion LoadDataLabel

		#region LoadDataLabelHidden

		/// <summary>
		/// Records a data label hidden for one point in the HiddenDataLabels collection of the
		/// current data labels.
		/// </summary>
		public static void LoadDataLabelHidden(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			uint idx;
			// Unlike LoadDataLabel, the idx is read before the parent lookup, so it is parsed even
			// when the result is then discarded.
			CT_DataLabelHidden.Read(objectModelPartManager, out idx);

			CT_DataLabelHidden dataLabelHidden = new CT_DataLabelHidden
				{
					Idx = idx,
				};

			CT_DataLabels currentlyCreatedItem = Get<CT_DataLabels>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// The hidden label is not pushed, since nothing in this class looks up a
			// CT_DataLabelHidden.
			currentlyCreatedItem.HiddenDataLabels.Add(dataLabelHidden);
		}

		#endregion LoadDataLabelHidden

		#region LoadParentLabelLayout

		/// <summary>
		/// Sets the parent label layout of the series layout properties being built from the
		/// element's val attribute.
		/// </summary>
		public static void LoadParentLabelLayout(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			ST_ParentLabelLayout val;
			CT_ParentLabelLayout.Read(objectModelPartManager, out val);

			CT_ParentLabelLayout parentLabelLayout = new CT_ParentLabelLayout
				{
					Val = val,
				};
			// Assigning replaces any earlier parent label layout on the same properties object.
			currentlyCreatedItem.ParentLabelLayout = parentLabelLayout;
		}

		#endregion LoadParentLabelLayout

		#region LoadRegionLabelLayout

		/// <summary>
		/// Same flow as LoadParentLabelLayout, storing the region label layout instead.
		/// </summary>
		public static void LoadRegionLabelLayout(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			ST_RegionLabelLayout val;
			CT_RegionLabelLayout.Read(objectModelPartManager, out val);

			CT_RegionLabelLayout regionLabelLayout = new CT_RegionLabelLayout
				{
					Val = val,
				};
			currentlyCreatedItem.RegionLabelLayout = regionLabelLayout;
		}

		#endregion LoadRegionLabelLayout

		#region LoadAggregation

		/// <summary>
		/// Marks the series layout as aggregated by attaching an empty CT_Aggregation; the object
		/// is neither read from attributes nor pushed.
		/// </summary>
		public static void LoadAggregation(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_Aggregation aggregation = new CT_Aggregation();
			currentlyCreatedItem.Aggregation = aggregation;
		}

		#endregion LoadAggregation

		#region LoadBinning

		/// <summary>
		/// Reads binning settings from the element and makes them the parent for the bin size and
		/// bin count handlers.
		/// </summary>
		public static void LoadBinning(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// Unlike most handlers here, the CT_Binning is built by Read itself rather than from
			// separate out values.
			CT_Binning binning = CT_Binning.Read(objectModelPartManager);
			currentlyCreatedItem.Binning = binning;

			// Pushed because LoadBinSize and LoadBinCount request CT_Binning through Get.
			Push(objectModelPartManager, binning);
		}

		#endregion LoadBinning

		#region LoadGeography

		/// <summary>
		/// Reads geography settings for the series layout and makes them the parent for
		/// LoadGeoCache.
		/// </summary>
		public static void LoadGeography(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_Geography geography = CT_Geography.Read(objectModelPartManager);
			currentlyCreatedItem.Geography = geography;

			// Pushed because LoadGeoCache requests CT_Geography through Get.
			Push(objectModelPartManager, geography);
		}

		#endregion LoadGeography

		#region LoadStatistics

		/// <summary>
		/// Reads the statistics element, whose only value here is an optional quartile method, and
		/// stores it on the series layout.
		/// </summary>
		public static void LoadStatistics(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// Left null when the quartile method attribute is absent.
			ST_QuartileMethod? quartileMethod;
			CT_Statistics.Read(objectModelPartManager, out quartileMethod);

			CT_Statistics statistics = new CT_Statistics
				{
					QuartileMethod = quartileMethod,
				};
			currentlyCreatedItem.Statistics = statistics;
		}

		#endregion LoadStatistics

		#region LoadSubtotals

		/// <summary>
		/// Adds a subtotals element to the series layout; unlike the other layout children this is
		/// a collection, so repeated elements are all kept.
		/// </summary>
		public static void LoadSubtotals(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_SeriesLayoutProperties currentlyCreatedItem = Get<CT_SeriesLayoutProperties>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// The CT_Subtotals starts empty; its contents come from handlers for its child
			// elements after it is pushed.
			CT_Subtotals subtotals = new CT_Subtotals();

			currentlyCreatedItem.Subtotals.Add(subtotals);

			Push(objectModelPartManager, subtotals);
		}

		#endregion LoadSubtotals

		#region LoadBinSize

		/// <summary>
		/// Sets the bin size on the binning being built; the parent lookup happens first, so with
		/// no CT_Binning the value is not read.
		/// </summary>
		public static void LoadBinSize(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_Binning currentlyCreatedItem = Get<CT_Binning>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// The second argument is passed as true here and in LoadBinCount.
			double binSize = GetDouble(objectModelPartManager, true);
			currentlyCreatedItem.BinSize = binSize;
		}

		#endregion LoadBinSize

		#region LoadBinCount

		/// <summary>
		/// Sets the bin count on the binning being built.
		/// </summary>
		public static void LoadBinCount(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// The count is read before the parent lookup, so it is parsed even when no CT_Binning
			// is found.
			uint binCount = GetUint(objectModelPartManager, true);

			CT_Binning currentlyCreatedItem = Get<CT_Binning>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			currentlyCreatedItem.BinCount = binCount;
		}

		#endregion LoadBinCount

		#region LoadGeoCache

		/// <summary>
		/// Reads the geo cache's provider attribute and attaches a new cache to the geography being
		/// built.
		/// </summary>
		public static void LoadGeoCache(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			string provider;
			// The provider is read first; if no CT_Geography is then found, the new CT_GeoCache is
			// discarded without being attached or pushed.
			CT_GeoCache.Read(objectModelPartManager, out provider);

			CT_GeoCache geoCache = new CT_GeoCache
				{
					Provider = provider,
				};

			CT_Geography currentlyCreatedItem = Get<CT_Geography>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			currentlyCreatedItem.GeoCache = geoCache;

			// Pushed because LoadBinary and LoadClear request CT_GeoCache through Get.
			Push(objectModelPartManager, geoCache);
		}

		#endregion LoadGeoCache

		#region LoadBinary

		/// <summary>
		/// Stores the text of a binary element on the geo cache being built.
		/// </summary>
		public static void LoadBinary(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			// The string is read before the parent lookup and is discarded when no CT_GeoCache is
			// found.
			string binary = GetString(objectModelPartManager);

			CT_GeoCache currentlyCreatedItem = Get<CT_GeoCache>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// Assigning replaces any binary value already stored on the same cache.
			currentlyCreatedItem.Binary = binary;
		}

		#endregion LoadBinary

		#region LoadClear

		/// <summary>
		/// Attaches an empty CT_Clear to the geo cache and makes it the parent for the two
		/// query-result handlers.
		/// </summary>
		public static void LoadClear(Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_GeoCache currentlyCreatedItem = Get<CT_GeoCache>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_Clear clear = new CT_Clear();
			currentlyCreatedItem.Clear = clear;

			// Pushed because LoadGeoLocationQueryResults and LoadGeoDataEntityQueryResults both
			// request CT_Clear through Get.
			Push(objectModelPartManager, clear);
		}

		#endregion LoadClear

		#region LoadGeoLocationQueryResults

		/// <summary>
		/// Starts a group of geo location query results under the current CT_Clear.
		/// </summary>
		public static void LoadGeoLocationQueryResults(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_Clear currentlyCreatedItem = Get<CT_Clear>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			// The wrapper is never stored on the CT_Clear; the two are linked only through the
			// value assigned on the next line.
			CT_GeoLocationQueryResults geoLocationQueryResults = new CT_GeoLocationQueryResults();
			// The wrapper receives the CT_Clear's GeoLocationQueryResults value instead of being
			// given a new collection of its own.
			geoLocationQueryResults.GeoLocationQueryResult = currentlyCreatedItem.GeoLocationQueryResults;

			// Pushed so handlers for the wrapper's child elements have it as their parent.
			Push(objectModelPartManager, geoLocationQueryResults);
		}

		#endregion LoadGeoLocationQueryResults

		#region LoadGeoDataEntityQueryResults

		/// <summary>
		/// Same flow as LoadGeoLocationQueryResults, but for geo data entity query results.
		/// </summary>
		public static void LoadGeoDataEntityQueryResults(
				Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager objectModelPartManager = partManager as Infragistics.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			CT_Clear currentlyCreatedItem = Get<CT_Clear>(objectModelPartManager, true);
			if (null == currentlyCreatedItem)
				return;

			CT_GeoDataEntityQueryResults geoDataEntityQueryResults = new CT_GeoDataEntityQueryResults();
			// The wrapper receives the CT_Clear's GeoDataEntityQueryResults value rather than
			// being stored on the CT_Clear.
			geoDataEntityQueryResults.GeoDataEntityQueryResult = currentlyCreatedItem.GeoDataEntityQueryResults;

			// Pushed so handlers for the wrapper's child elements have it as their parent.
			Push(objectModelPartManager, geoDataEntityQueryResults);
		}

		#endregion LoadGeoDataEntityQueryResults

		#endregion Methods
	}
}
