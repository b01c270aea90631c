/*
 * Turns one worksheet of an Excel stream into a strongly typed list for the flat-data OLAP
 * components. Assigning FileStream loads the workbook at once, then a BackgroundWorker runs
 * DoWork, which picks the worksheet and calls BuildFlatData. RunWorkerCompleted stores that result
 * as ItemsSource and raises ItemsSourceChanged. BuildFlatData treats the first row as column
 * headers, generates a type with one property per column, and fills one instance per later row.
 * Static dictionaries, shared by every instance, translate Excel cell formats into .NET format
 * strings, and mappings added by callers are checked before the built-in ones.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.IO;
using System.Reflection;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.CalcEngine;
using Infragistics.Olap.Data;
using Infragistics.Olap.Data.Base;
using Infragistics.Olap.FlatData;

namespace Infragistics.Olap.Excel
{
    public class ExcelDataConnectionSettings : IFlatDataConnectionSettings
    {
        /// <summary>
        /// Used as the generated type's name when GeneratedTypeName is null or empty.
        /// </summary>
        private const string ExcelDynamicDataTypeName = "ExcelData";
        /// <summary>
        /// Name given to the dynamic assembly on every BuildFlatData call, whatever the type name.
        /// </summary>
        private const string ExcelDynamicDataAssemblyName = "ExcelData";
        /// <summary>
        /// Named property set on each column's DisplayFormatAttribute to carry its .NET format
        /// string.
        /// </summary>
        private const string DataFormatStringPropertyName = "DataFormatString";
        private Stream _fileStream;

        /// <summary>
        /// Null until the first background run completes, and set to null again if the loaded
        /// workbook has no worksheets.
        /// </summary>
        private IEnumerable _itemsSource;
        public event EventHandler<ItemsSourceChangedEventArgs> ItemsSourceChanged;

        /// <summary>
        /// Created lazily on the first load and reused for every later stream, so its handlers are
        /// attached only once.
        /// </summary>
        private BackgroundWorker _backgroundWorker;

        /// <summary>
        /// Loaded on the caller's thread in the FileStream setter, then read by DoWork on the
        /// worker thread.
        /// </summary>
        private Workbook _excelWorkbook;

        /// <summary>
        /// Mappings added by callers, checked before the built-in ExcelToSystemFormats.
        /// </summary>
        private static readonly Dictionary<string, string> CustomExcelToSystemFormats;

        /// <summary>
        /// Runs once before the type is first used. It creates all four mapping dictionaries before
        /// anything can read them, registers one OlapComposition per OLAP container keyed by this
        /// settings type, and seeds the built-in format tables.
        /// </summary>
        static ExcelDataConnectionSettings()
        {
            CustomExcelToSystemFormats = new Dictionary<string, string>();
            ExcelToSystemFormats = new Dictionary<string, string>();
            CustomExcelDateTimeToSystemFormats = new Dictionary<string, string>();
            ExcelDateTimeToSystemFormats = new Dictionary<string, string>();

            // The four registrations differ in their container and leading parts; each one
            // includes FlatDataModelProvider under IConnectionSettings and this class.
            OlapComposition composition1 = new OlapComposition();
            composition1.AddOlapPart<FlatDataSource>(typeof (IDataProvider));
            composition1.AddOlapPart<FlatDataModelProvider>(typeof (IConnectionSettings));
            composition1.AddOlapPart<ExcelDataConnectionSettings>();
            OlapContainer<IOlapViewModel>.Instance.Register(typeof (ExcelDataConnectionSettings), composition1);

            OlapComposition composition2 = new OlapComposition();
            composition2.AddOlapPart<FlatDataModelProvider>(typeof(IConnectionSettings));
            composition2.AddOlapPart<ExcelDataConnectionSettings>();
            OlapContainer<IDataProvider>.Instance.Register(typeof(ExcelDataConnectionSettings), composition2);

            OlapComposition composition3 = new OlapComposition();
            composition3.AddOlapPart<FlatDataFilterViewModel>(typeof(IOlapViewModel), typeof(IDataProvider), typeof(ICube), typeof(IHierarchy));
            composition3.AddOlapPart<FlatDataModelProvider>(typeof(IConnectionSettings));
            composition3.AddOlapPart<ExcelDataConnectionSettings>();
            composition3.AddOlapPart<Cube>();
            composition3.AddOlapPart<Hierarchy>();
            OlapContainer<IFilterViewModel>.Instance.Register(typeof(ExcelDataConnectionSettings), composition3);

            OlapComposition composition4 = new OlapComposition();
            composition4.AddOlapPart<BaseMeasureViewModel>(typeof(IOlapViewModel), typeof(IDataProvider), typeof(ICube), typeof(IMeasure));
            composition4.AddOlapPart<FlatDataModelProvider>(typeof(IConnectionSettings));
            composition4.AddOlapPart<ExcelDataConnectionSettings>();
            composition4.AddOlapPart<Cube>();
            composition4.AddOlapPart<Measure>();
            OlapContainer<IMeasureViewModel>.Instance.Register(typeof(ExcelDataConnectionSettings), composition4);

            // "General" maps to an empty string, so general-formatted columns get an empty
            // DataFormatString.
            ExcelToSystemFormats.Add("General", string.Empty);
            // Keys must equal a cell's FormatString exactly, including any locale prefix and
            // backslash escapes; Excel month tokens such as "m" and "mmm" become "M" and "MMM",
            // and "AM/PM" becomes "tt".
            ExcelDateTimeToSystemFormats.Add("m/d/yy", "M/d/yyyy");
            ExcelDateTimeToSystemFormats.Add("[$-F800]dddd\\,\\ mmmm\\ dd\\,\\ yyyy", "dddd\\,\\ MMMM\\ dd\\,\\ yyyy");
            ExcelDateTimeToSystemFormats.Add("m/d;@", "M/d");
            ExcelDateTimeToSystemFormats.Add("m/d/yy;@", "M/d/yy");
            ExcelDateTimeToSystemFormats.Add("mm/dd/yy;@", "MM/dd/yy");
            ExcelDateTimeToSystemFormats.Add("[$-409]d\\-mmm;@", "d\\-MMM");
            ExcelDateTimeToSystemFormats.Add("[$-409]d\\-mmm\\-yy;@", "d\\-MMM\\-yy");
            ExcelDateTimeToSystemFormats.Add("[$-409]dd\\-mmm\\-yy;@", "dd\\-MMM\\-yy");
            ExcelDateTimeToSystemFormats.Add("[$-409]mmm\\-yy;@", "MMM\\-yy");
            ExcelDateTimeToSystemFormats.Add("[$-409]mmmm\\-yy;@", "MMMM\\-yy");
            ExcelDateTimeToSystemFormats.Add("[$-409]mmmm\\ d\\,\\ yyyy;@", "MMMM\\ d\\,\\ yyyy");
            ExcelDateTimeToSystemFormats.Add("[$-409]m/d/yy\\ h:mm\\ AM/PM;@", "M/d/yy\\ h:mm\\ tt");
            ExcelDateTimeToSystemFormats.Add("m/d/yy\\ h:mm;@", "M/d/yy\\ H:mm");
            ExcelDateTimeToSystemFormats.Add("[$-409]mmmmm;@", "MMMM");
            ExcelDateTimeToSystemFormats.Add("[$-409]mmmmm\\-yy;@", "MMMM\\-yy");
            ExcelDateTimeToSystemFormats.Add("m/d/yyyy;@", "M/d/yyyy");
            ExcelDateTimeToSystemFormats.Add("[$-409]d\\-mmm\\-yyyy;@", "d\\-MMM\\-yyyy");
        }

        public Stream FileStream
        {
            get { return _fileStream; }

            set
            {
                // Compared by reference: assigning the same stream again does nothing, while any
                // other stream, including null, reloads.
                if (_fileStream != value)
                {
                    _fileStream = value;
                    // Parsing happens here rather than in the background, so load errors surface
                    // from the setter before any worker starts.
                    _excelWorkbook = Workbook.Load(_fileStream);
                    CreateData();
                }
            }
        }

        public System.Collections.IEnumerable ItemsSource
        {
            get { return _itemsSource; }
        }

        /// <summary>
        /// These three are read only when DoWork and BuildFlatData run, so set them before
        /// assigning FileStream.
        /// </summary>
        public string WorksheetName { get; set; }
        public int WorksheetIndex { get; set; }
        public string GeneratedTypeName { get; set; }

        #region helpers

        /// <summary>
        /// Adds or overwrites a custom mapping; since GetValueFormat checks custom entries first, a
        /// custom "General" entry overrides the built-in empty one.
        /// </summary>
        public static void AddExcelCellFormatMapping(string excelCellFormat, string systemValueFormat)
        {
            if (CustomExcelToSystemFormats.ContainsKey(excelCellFormat))
            {
                CustomExcelToSystemFormats[excelCellFormat] = systemValueFormat;
            }
            else
            {
                CustomExcelToSystemFormats.Add(excelCellFormat, systemValueFormat);
            }
        }
        private static readonly Dictionary<string, string> CustomExcelDateTimeToSystemFormats;
        private static readonly Dictionary<string, string> ExcelToSystemFormats;
        private static readonly Dictionary<string, string> ExcelDateTimeToSystemFormats;

        /// <summary>
        /// Adds or overwrites a custom date mapping that takes precedence over the built-in table
        /// in GetDateTimeValueFormat.
        /// </summary>
        public static void AddExcelDateTimeCellFormatMapping(string excelCellFormat, string systemValueFormat)
        {
            if (CustomExcelDateTimeToSystemFormats.ContainsKey(excelCellFormat))
            {
                CustomExcelDateTimeToSystemFormats[excelCellFormat] = systemValueFormat;
            }
            else
            {
                CustomExcelDateTimeToSystemFormats.Add(excelCellFormat, systemValueFormat);
            }
        }

        /// <summary>
        /// Looks in custom mappings, then built-in ones; an unmapped format gives an empty string,
        /// e.g. "General" gives "" and an unlisted "0.00" also gives "". A null key makes the
        /// dictionary throw ArgumentNullException.
        /// </summary>
        public static string GetValueFormat(string excelCellFormat)
        {
            string result;
            if (!CustomExcelToSystemFormats.TryGetValue(excelCellFormat, out result))
            {
                ExcelToSystemFormats.TryGetValue(excelCellFormat, out result);
            }

            return result ?? string.Empty;
        }

        /// <summary>
        /// Same lookup order for date formats; BuildFlatData treats a non-empty result as the sign
        /// that a double column holds dates.
        /// </summary>
        public static string GetDateTimeValueFormat(string excelCellDateTimeFormat)
        {
            string result;
            if (!CustomExcelDateTimeToSystemFormats.TryGetValue(excelCellDateTimeFormat, out result))
            {
                ExcelDateTimeToSystemFormats.TryGetValue(excelCellDateTimeFormat, out result);
            }

            return result ?? string.Empty;
        }

        /// <summary>
        /// Removes only custom entries, so removing a custom override of a built-in key restores
        /// the built-in value.
        /// </summary>
        public static void RemoveExcelCellFormatMapping(string excelCellFormat)
        {
            if (CustomExcelToSystemFormats.ContainsKey(excelCellFormat))
            {
                CustomExcelToSystemFormats.Remove(excelCellFormat);
            }
        }

        public static void RemoveExcelDateTimeCellFormatMapping(string excelCellFormat)
        {
            if (CustomExcelDateTimeToSystemFormats.ContainsKey(excelCellFormat))
            {
                CustomExcelDateTimeToSystemFormats.Remove(excelCellFormat);
            }
        }

        /// <summary>
        /// Passes the current ItemsSource with the default ItemsSourceChangedAction and null for
        /// the third argument.
        /// </summary>
        protected virtual void OnItemsSourceChanged()
        {
            if (ItemsSourceChanged != null)
            {
                ItemsSourceChanged(this, new ItemsSourceChangedEventArgs(_itemsSource, default(ItemsSourceChangedAction), null));
            }
        }

        #endregion

        #region private methods

        private void CreateData()
        {
            if (_backgroundWorker == null)
            {
                _backgroundWorker = new BackgroundWorker
                {
                    WorkerSupportsCancellation = false,
                    WorkerReportsProgress = false,
                };
                _backgroundWorker.DoWork += DoWork;
                _backgroundWorker.RunWorkerCompleted += RunWorkerCompleted;
            }

            // BackgroundWorker throws InvalidOperationException if started while busy, so a new
            // stream must not be assigned before the previous load completes.
            _backgroundWorker.RunWorkerAsync();
        }

        private void RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // An exception from DoWork or BuildFlatData is rethrown from this handler, and
            // ItemsSource keeps its previous value.
            if (e.Error != null)
            {
                throw e.Error;
            }

            if (e.Cancelled)
            {
                return;
            }
            // Result is null when the workbook had no worksheets, so ItemsSource becomes null and
            // the event is still raised.
            _itemsSource = (IEnumerable)e.Result;
            OnItemsSourceChanged();
        }

        private void DoWork(object sender, DoWorkEventArgs e)
        {
            if (_excelWorkbook.Worksheets.Count > 0)
            {
                // A name is used only when non-empty and present in the workbook; otherwise
                // WorksheetIndex, 0 by default, is used. For example, WorksheetName "Sales" with
                // no such sheet falls back to index 0 unless WorksheetIndex was set.
                var worksheet = !string.IsNullOrEmpty(WorksheetName) && _excelWorkbook.Worksheets.Exists(WorksheetName)
                    ? _excelWorkbook.Worksheets[WorksheetName]
                    : _excelWorkbook.Worksheets[WorksheetIndex];

                e.Result = BuildFlatData(worksheet);
            }
        }

        private IEnumerable BuildFlatData(Worksheet worksheet)
        {
            List<DynamicTypePropertyInfo> propListInfo = new List<DynamicTypePropertyInfo>();
            string typeName = GeneratedTypeName;
            if (string.IsNullOrEmpty(typeName))
                typeName = ExcelDynamicDataTypeName;
            DynamicTypeBuilder genEngine = new DynamicTypeBuilder()
            {
                DynamicAssemblyName = ExcelDynamicDataAssemblyName,
                DynamicTypeName = typeName
            };

            // Row 0 is the header row: its cell values become property names, and data starts at
            // row 1.
            WorksheetRow firstRow = worksheet.Rows[0];
            // Maps column index to property name so the fill loop can look up each column's
            // property.
            Dictionary<int, string> propIndex = new Dictionary<int, string>();

            var rows = worksheet.Rows;
            var cells = firstRow.Cells;

            if (cells != null)
            {
                for (int i = 0; i < cells.Count; i++)
                {
                    WorksheetCell sameColumnCell = null;
                    Type columnType = null;

                    // The column type comes from the first non-null value below the header and
                    // later rows are not checked, so a later value of another type makes SetValue
                    // throw ArgumentException while filling.
                    for (int j = 1; j < rows.Count; j++ ) 
                    {
                        sameColumnCell = worksheet.Rows[j].Cells[i];
                        if (sameColumnCell.Value != null)
                        {
                            columnType = sameColumnCell.Value.GetType();
                            break;
                        }
                    }
                    
                    // A column with no values below the header gets type object.
                    if (columnType == null)
                    {
                        columnType = typeof (object);
                    }

                    string excelValueFormat = string.Empty,  valueFormat = string.Empty;

                    // sameColumnCell is the first non-null cell or, if none was found, the last
                    // cell scanned; it stays null only when the sheet has just the header row,
                    // leaving valueFormat empty.
                    if (sameColumnCell != null )
                    {
                        if (!string.IsNullOrEmpty(sameColumnCell.CellFormat.FormatString))
                        {
                            excelValueFormat = sameColumnCell.CellFormat.FormatString;
                        }
                        valueFormat = GetValueFormat(excelValueFormat);

                        // Excel stores dates as doubles, so a double column whose format has a
                        // date mapping becomes DateTime and uses the date format instead; e.g.
                        // format "m/d/yy" gives a DateTime column formatted "M/d/yyyy".
                        if (columnType == typeof(double))
                        {
                            string excelDateTimeValueFormat = GetDateTimeValueFormat(excelValueFormat);
                            if (excelDateTimeValueFormat != string.Empty)
                            {
                                var excelDateTimeValue = (double)sameColumnCell.Value;
                                var dateTimeValue = sameColumnCell.Worksheet.Workbook.ExcelDateToDateTime(excelDateTimeValue);
                                if (dateTimeValue != null)
                                {
                                    columnType = typeof(DateTime);
                                    valueFormat = excelDateTimeValueFormat;
                                }
                            }
                        }
                    }

                    // Each property gets a DisplayFormatAttribute whose DataFormatString is
                    // valueFormat, which may be empty.
                    DynamicCustomAttributeBuilder customAttribBuilder = new DynamicCustomAttributeBuilder(typeof(DisplayFormatAttribute));
                    customAttribBuilder.NamedProperties = new[] { DataFormatStringPropertyName };
                    customAttribBuilder.NamedPropertiesValues = new object[] { valueFormat };

                     // The header cell's text becomes the property name; a header cell with no
                     // value makes ToString throw NullReferenceException.
                     DynamicTypePropertyInfo propInfo = new DynamicTypePropertyInfo
                     {
                         PropertyName = worksheet.Rows[0].Cells[i].Value.ToString(),
                         PropertyType = columnType,
                     };
                    propInfo.DynamicCustomAttributeBuilders.Add(customAttribBuilder);
                    
                    propListInfo.Add(propInfo);

                    propIndex.Add(i, propInfo.PropertyName);
                }
            }

            var dynamicGeneratedType = genEngine.GenerateType(propListInfo);

            // A List<T> of the generated type is created through reflection so the result is
            // strongly typed, and it is filled through the non-generic IList.
            IList flatData = (IList) Activator.CreateInstance(typeof (List<>).MakeGenericType(dynamicGeneratedType));

            for (int row = 1; row < rows.Count; row++) //populate data
            {
                object dynAssemblyObjInstance = Activator.CreateInstance(dynamicGeneratedType);
                // Only columns that had a header cell are read; cells to the right of the last
                // header are ignored.
                for (int cell = 0; cell < propIndex.Keys.Count; cell++)
                {
                    {
                        var cellValue = worksheet.Rows[row].Cells[cell].Value;
                        string propName = propIndex[cell];
                        var propInfo = dynamicGeneratedType.GetProperty(propName);
                        if (propInfo != null)
                        {
                            // In DateTime columns each double is converted the same way as the
                            // sample cell; null is passed through, and values in other columns are
                            // set unchanged.
                            if (cellValue != null && propInfo.PropertyType == typeof(DateTime) && cellValue.GetType() == typeof(double))
                            {
                                cellValue = worksheet.Workbook.ExcelDateToDateTime((double)cellValue);    
                            }
                            
                            propInfo.SetValue(dynAssemblyObjInstance, cellValue, null);
                        }
                    }

                }

                // One object is added for each row after the header.
                flatData.Add(dynAssemblyObjInstance);
            }

            return (flatData);
        }

        #endregion
    }
}
