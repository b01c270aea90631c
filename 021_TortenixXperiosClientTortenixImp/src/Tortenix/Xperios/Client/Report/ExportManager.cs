/*
 * Turns a JSON report definition and an ordered list of DataRows into text lines, one per printed
 * Area. GetExportText parses the definition and feeds each row, with the row before it, to
 * ProcessBand, which walks the nested bands recursively by depth. For each band it prints footers
 * for the group that ended, headers for the new one and detail lines. GetSummaryValues keeps
 * per-depth totals that footers print, and FormatSection renders each Section to a fixed width.
 * UploadStringArrayToFtp sends lines over SFTP on its own.
 */
using System.Data;
using System.Text;
using System.Text.Json;
using System.Text.Json.Serialization;
using Tortenix.Xperios.Core;
using Renci.SshNet;

namespace Tortenix.Xperios.Client.Report;

public class ExportManager
{
    /// <summary>
    /// Running sums and counts per band depth (0 is the root), keyed "Sum_" or "Count_" plus the
    /// section's Value; a depth's dictionary is replaced after its footer prints.
    /// </summary>
    private Dictionary<int, Dictionary<string, double>> BandSummaryData = new();
    /// <summary>
    /// This list is never cleared, so a second GetExportText on the same instance returns the
    /// earlier lines too; the reply holds this same list.
    /// </summary>
    private List<string> ReportList = [];
    

    /// <summary>
    /// Returns the lines in ReplyObject, or an error set through SetError when the JSON cannot be
    /// parsed. JSON that parses to null or has no Report band yields a reply with neither set here.
    /// </summary>
    public ServerObjectReplyContext<List<string>> GetExportText(string ExportDefinitionJson, List<DataRow> ExportDataRows)
    {
        var transformData = new ServerObjectReplyContext<List<string>>();

        ReportDefinition? reportDefinition;

        try
        {
            reportDefinition = JsonSerializer.Deserialize<ReportDefinition>(ExportDefinitionJson);
        }
        catch (JsonException ex)
        {
            transformData.SetError("Get Export Text Definition", ex, "GetExportText", "");
            return transformData;
        }

        long RowNo = 0;
        DataRow? PreviousDataRow = null;
        
        if (reportDefinition is not null && reportDefinition.Report is not null)
        {
            // The call after the loop passes a null row, so every band closes its last group and
            // prints its footer against the final row. With no rows, PreviousDataRow is still null
            // in that call and nothing prints.
            foreach (DataRow dataRow in ExportDataRows)
            {
                RowNo++;
                ProcessBand(reportDefinition.Report, 0, dataRow, PreviousDataRow!, RowNo);
                PreviousDataRow = dataRow;
            }
            // Add ending data
            ProcessBand(reportDefinition.Report, 0, null!, PreviousDataRow!, RowNo);

            transformData.ReplyObject = ReportList;
        }

        return transformData;

    }

    /// <summary>
    /// A group break happens when there is no previous row, at the final null-row call, or when
    /// DataColumn's value differs from the previous row. On a break, child bands are flushed first,
    /// then this footer prints with the previous row and resets its totals, then the header prints
    /// for the current row. After that the child runs, totals take the current row, and details
    /// print.
    /// </summary>
    private void ProcessBand(Band band, int BandNo, DataRow dataRow, DataRow PreviousDataRow, long RowNo )
    {
        if (!BandSummaryData.ContainsKey(BandNo))
        {
            BandSummaryData.Add(BandNo, new Dictionary<string, double>());
        }

        if (PreviousDataRow == null || dataRow == null || 
            (band.DataColumn != null && HasChanged(dataRow, PreviousDataRow, band.DataColumn)))
        {
            // A null current row makes the child close its own group, so with bands grouped by
            // region then city, a region change prints the city footer before the region footer.
            if (band.ChildBand is not null && PreviousDataRow != null)
            {
                ProcessBand(band.ChildBand, BandNo + 1, null!, PreviousDataRow, RowNo);
            }

            if (band.Footer is not null && PreviousDataRow != null)
            {
                if (band.Footer.Areas is not null)
                {
                    foreach (Area Area in band.Footer.Areas)
                    {
                        if (Area.Sections is not null)
                        {
                            ReportList.Add(BuildSections(Area.Sections, PreviousDataRow, BandNo, RowNo));
                        }
                    }
                }
                // Replacing the dictionary starts the next group's totals at zero; the footer
                // lines above have already read the old ones.
                BandSummaryData[BandNo] = new Dictionary<string, double>();
            }

            // The group is closed, so the child band must also start a new group for this row.
            PreviousDataRow = null!;

            if (band.Header is not null && dataRow != null)
            {
                if (band.Header.Areas is not null)
                {
                    foreach (Area Area in band.Header.Areas)
                    {
                        if (Area.Sections is not null)
                        {
                            ReportList.Add(BuildSections(Area.Sections, dataRow, BandNo, RowNo));
                        }
                    }
                }
            }  
        }

        if (band.ChildBand is not null && dataRow != null)
        {
            // Without a break of this band, the child receives the real previous row and decides
            // from its own DataColumn whether to break.
            ProcessBand(band.ChildBand, BandNo + 1, dataRow, PreviousDataRow, RowNo);
        }

        if (band.Footer is not null && dataRow != null)
        {
            if (band.Footer.Areas is not null)
            {
                // Totals are taken from footer sections only and include the current row, so the
                // footer at the next break covers every row of the group.
                GetSummaryValues(band.Footer.Areas, BandNo, dataRow);
            }
        }

        if (band.Detail is not null && dataRow != null)
        {
            if (band.Detail.Areas is not null)
            {
                foreach (Area Area in band.Detail.Areas)
                {
                    if (band.Detail.Areas is not null)
                    {
                        if (Area.Sections is not null)
                        {
                            ReportList.Add(BuildSections(Area.Sections, dataRow, BandNo, RowNo));
                        }

                    }
                }
            }
        }
    }

    /// <summary>
    /// Compares the DataColumn value using the column's declared type, and returns false when the
    /// column is missing, so such a band never breaks on value. DBNull in a DateTime, double, int
    /// or long column makes Field throw, and the exception leaves the export uncaught.
    /// </summary>
    private bool HasChanged(DataRow dataRow, DataRow PreviousDataRow, string DataColumnName)
    {
        if (dataRow is not null && dataRow.Table is not null && dataRow.Table.Columns.Contains(DataColumnName))
        {
            DataColumn? column = dataRow.Table.Columns[DataColumnName];

            // check if column and dataType are not null
            if (column is not null && column.DataType != null)
            {
                Type dataType = column.DataType;
                if (dataType == typeof(DateTime))
                {
                    return dataRow.Field<DateTime>(DataColumnName) != PreviousDataRow.Field<DateTime>(DataColumnName);
                }
                else if (dataType == typeof(double))
                {
                    return dataRow.Field<double>(DataColumnName) != PreviousDataRow.Field<double>(DataColumnName);
                }
                else if (dataType == typeof(int))
                {
                    return dataRow.Field<int>(DataColumnName) != PreviousDataRow.Field<int>(DataColumnName);
                }
                else if (dataType == typeof(long))
                {
                    return dataRow.Field<long>(DataColumnName) != PreviousDataRow.Field<long>(DataColumnName);
                }
                else if (dataType == typeof(string))
                {
                    return dataRow.Field<string>(DataColumnName) != PreviousDataRow.Field<string>(DataColumnName);
                }
                else
                {
                    return !Equals(dataRow.Field<object>(DataColumnName), PreviousDataRow.Field<object>(DataColumnName));
                }
            }                
        }
        return false;
    }

    /// <summary>
    /// Sum reads the column as double, so an int column or DBNull throws InvalidCastException out
    /// of the export, while Count adds 1 per row. Example: rows with Amount 2.5 and 4 give
    /// Sum_Amount 6.5 and Count_Amount 2.
    /// </summary>
    private void GetSummaryValues(List<Area> Areas, int BandNo, DataRow dataRow)
    {
        foreach (Area area in Areas)
        {
            if (area.Sections is not null)
            {
                foreach (Section section in area.Sections)
                {
                    if (section.Type == Section.SectionTypeEnum.Sum)
                    {
                        if (BandSummaryData[BandNo].ContainsKey("Sum_" + section.Value))
                        {
                            BandSummaryData[BandNo]["Sum_" + section.Value] += dataRow.Field<double>(section.Value);
                        }
                        else
                        {
                            BandSummaryData[BandNo].Add("Sum_" + section.Value, dataRow.Field<double>(section.Value));
                        }
                    }
                    if (section.Type == Section.SectionTypeEnum.Count)
                    {
                        if (BandSummaryData[BandNo].ContainsKey("Count_" + section.Value))
                        {
                            BandSummaryData[BandNo]["Count_" + section.Value]++;
                        }
                        else
                        {
                            BandSummaryData[BandNo].Add("Count_" + section.Value, 1);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Concatenates one Area's formatted sections into a single line, using this depth's current
    /// totals for Sum and Count sections.
    /// </summary>
    private string BuildSections(List<Section> Sections, DataRow row, int BandNo, long RowNo)
    {
        StringBuilder sb = new StringBuilder();

        foreach (Section section in Sections)
        {
            sb.Append(FormatSection(section, row, BandSummaryData[BandNo], RowNo));
        }

        return sb.ToString();
    }

    /// <summary>
    /// Any exception inside, such as a bad format string or a failed cast, is caught, and the error
    /// text is returned without padding in place of the value.
    /// </summary>
    private static string FormatSection(Section section, DataRow row, Dictionary<string, double> summaryValues, long RowNo)
    {
        string fixedString = "";

        try
        {
            switch (section.Type)
            {
                case Section.SectionTypeEnum.Field:
                    // A missing column, or a row with no Table, gives the text "Field X unknown"
                    // instead of throwing.
                    if (!(row.Table?.Columns?.Contains(section.Value) ?? false))
                    {
                        fixedString = "Field " + section.Value + " unknown";
                        return fixedString;
                    }
                    var column = row.Table.Columns[section.Value];

                    if (column is null || column.DataType is null)
                    {
                        fixedString = "Field " + section.Value + " unknown";
                        return fixedString;
                    }
                    var columnType = column.DataType;
                    if (columnType == typeof(DateTime))
                    {

                        fixedString = FormatDateTime(row.Field<DateTime>(section.Value), section);
                    }
                    else if (columnType == typeof(double))
                    {
                        fixedString = FormatDouble(row.Field<double>(section.Value), section);
                    }
                    else if (columnType == typeof(decimal))
                    {
                        fixedString = FormatDecimal(row.Field<decimal>(section.Value), section);
                    }
                    else if (columnType == typeof(int))
                    {
                        fixedString = FormatInt(row.Field<int>(section.Value), section);
                    }
                    else if (columnType == typeof(long))
                    {
                        fixedString = FormatInt64(row.Field<long>(section.Value), section);
                    }
                    else if (columnType == typeof(int))
                    {
                        fixedString = FormatInt32(row.Field<int>(section.Value), section);
                    }
                    else if (columnType == typeof(short))
                    {
                        fixedString = FormatInt16(row.Field<short>(section.Value), section);
                    }
                    else if (columnType == typeof(string))
                    {
                        fixedString = FormatString(row.Field<string>(section.Value) ?? " ");
                    }
                    else
                    {
                        fixedString = "Unsupported data type";
                    }

                    break;
                case Section.SectionTypeEnum.Text:
                    fixedString = section.Value ?? " ";
                    break;

                // Fill yields one space that padding widens, so Length 5 with no pad strings gives
                // five spaces.
                case Section.SectionTypeEnum.Fill:
                    fixedString = " ";
                    break;

                case Section.SectionTypeEnum.Sum:
                    double SumValue;
                    // Missing totals print as 0; Sum and Count both go through FormatDouble, so
                    // Multiplier and Format apply to them.
                    fixedString = FormatDouble(summaryValues.TryGetValue("Sum_" + section.Value, out SumValue) ? SumValue : 0, section);
                    break;
                case Section.SectionTypeEnum.Count:
                    double CountValue;
                    fixedString = FormatDouble(summaryValues.TryGetValue("Count_" + section.Value, out CountValue) ? CountValue : 0, section);
                    break;
                case Section.SectionTypeEnum.RowNo:
                    fixedString = FormatInt64(RowNo, section);
                    break;
                default:
                    fixedString = " ";
                    break;
            }


            // Length 0 keeps the natural width. The pad character is the first character of
            // PadLeft if set, else of PadRight, else a space; PadLeft also selects right
            // alignment.
            if (section.Length != 0)
            {
                char paddingChar;

                // Determine the padding character
                if (!string.IsNullOrEmpty(section.PadLeft))
                {
                    paddingChar = section.PadLeft.FirstOrDefault();
                }
                else if (!string.IsNullOrEmpty(section.PadRight))
                {
                    paddingChar = section.PadRight.FirstOrDefault();
                }
                else
                {
                    paddingChar = ' ';  // Default if neither padding string is provided
                }

                // Handle padding left
                if (!string.IsNullOrEmpty(section.PadLeft))
                {
                    // sign will move to front
                    bool IsNegative = fixedString.StartsWith("-");
                    string WorkingString = (IsNegative ? fixedString.Substring(1) : fixedString);

                    // Example: "-42" with Length 6 and PadLeft "0" pads "42" to "00042", giving
                    // "-00042". Longer text keeps its rightmost characters: "123456" with Length 4
                    // gives "3456", and a negative value loses its sign this way.
                    WorkingString = WorkingString.PadLeft(section.Length - (IsNegative ? 1 : 0), paddingChar);
                    fixedString =(IsNegative ? "-" + WorkingString : WorkingString);

                    if (fixedString.Length > section.Length)
                    {
                        fixedString = fixedString.Substring(fixedString.Length - section.Length, section.Length);
                    }
                }
                // Handle padding right
                else
                {
                    // Left-aligned: "abc" with Length 5 and PadRight "." gives "abc.."; longer
                    // text keeps its first Length characters.
                    fixedString = fixedString.PadRight(section.Length, paddingChar);
                    if (fixedString.Length > section.Length)
                    {
                        fixedString = fixedString.Substring(0, section.Length);
                    }
                }
            }



        }
        catch (Exception ex)
        {
            fixedString = "Error validating field " + section?.Value + ": " + ex.Message;
        }

        return fixedString;
    }

    /// <summary>
    /// Scales unless Multiplier is 0, then formats in the current culture. "currency"/"c" and
    /// "percentage"/"p", in any case, map to C and P; other Format text is a .NET format string.
    /// Example: 0.125 with Multiplier 100 and "0.0" gives 12.5, and P itself multiplies by 100.
    /// </summary>
    private static string FormatDouble(double value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = value * section.Multiplier;
        }
        if (section.Format is null || section.Format == "")
        {
            return value.ToString();
        }
        else
        {
            if (section.Format.Equals("currency", StringComparison.CurrentCultureIgnoreCase) || section.Format.Equals("c", StringComparison.CurrentCultureIgnoreCase))
            {
                return value.ToString("C");
            }
            else if (section.Format.Equals("percentage", StringComparison.CurrentCultureIgnoreCase) || section.Format.Equals("p", StringComparison.CurrentCultureIgnoreCase))
            {
                return value.ToString("P");
            }
            else if (section.Format != "")
            {
                return value.ToString(section.Format);
            }
            return value.ToString();
        }
    }

    /// <summary>
    /// Same rules as FormatDouble; the Multiplier is converted to decimal first, and an overflow
    /// throws, which FormatSection turns into error text.
    /// </summary>
    private static string FormatDecimal(decimal value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = value * (decimal)section.Multiplier;
        }

        if (section.Format is null || section.Format == "")
        {
            return value.ToString();
        }
        else
        {
            if (section.Format.Equals("currency", StringComparison.CurrentCultureIgnoreCase) || section.Format.Equals("c", StringComparison.CurrentCultureIgnoreCase))
            {
                return value.ToString("C");
            }
            else if (section.Format.Equals("percentage", StringComparison.CurrentCultureIgnoreCase) || section.Format.Equals("p", StringComparison.CurrentCultureIgnoreCase))
            {
                return value.ToString("P");
            }
            else if (section.Format != "")
            {
                return value.ToString(section.Format);
            }
            return value.ToString();
        }
    }

    /// <summary>
    /// Multiplier is truncated to int, so 2.9 acts as 2 (7 gives 14), and any nonzero Multiplier
    /// between -1 and 1 turns the value into 0.
    /// </summary>
    private static string FormatInt(int value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = value * (int)section.Multiplier;
        }

        if (section.Format is not null && section.Format != "")
        {
            return value.ToString(section.Format);
        }
        return value.ToString();
    }

    private static string FormatInt64(long value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = value * (int)section.Multiplier;
        }

        if (section.Format is not null && section.Format != "")
        {
            return value.ToString(section.Format);
        }
        return value.ToString();
    }

    private static string FormatInt32(int value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = value * (int)section.Multiplier;
        }

        if (section.Format is not null && section.Format != "")
        {
            return value.ToString(section.Format);
        }
        return value.ToString();
    }

    private static string FormatInt16(short value, Section section)
    {
        if (section.Multiplier != 0)
        {
            value = (short)(value * (int)section.Multiplier);
        }

        if (section.Format is not null && section.Format != "")
        {
            return value.ToString(section.Format);
        }
        return value.ToString();
    }

    private static string FormatString(string value)
    {
        return value;
    }

    /// <summary>
    /// Empty, "date", "time" and "datetime" are matched ignoring case; other text is a custom .NET
    /// format. In these patterns "/" and ":" become the current culture's separators.
    /// </summary>
    private static string FormatDateTime(DateTime value, Section section)
    {
        if (section.Format is null || section.Format == "" || section.Format.ToLower() == "date")
        {
            return value.ToString("dd/MM/yyyy");
        }

        else if (section.Format.ToLower() == "time")
        {
            return value.ToString("HH:mm");
        }

        else if (section.Format.ToLower() == "datetime")
        {
            return value.ToString("dd/MM/yyyy HH:mm");
        }

        else
        {
            return value.ToString(section.Format);
        }
    }
    
    /// <summary>
    /// Uploads over SFTP, overwriting any file at remotePath. Text is joined with CRLF plus a
    /// trailing CRLF, encoded as UTF-16 LE after a 2-byte mark: ["A", "B"] gives 12 bytes plus the
    /// mark, 14 in all. An empty array writes the mark and one CRLF. Errors propagate.
    /// </summary>
    public static void UploadStringArrayToFtp(string[] lines, string ftpHost, int port, string username, string password, string remotePath)
    {
        string contents = string.Join("\r\n", lines) + "\r\n";

        // Use UnicodeEncoding (UTF-16 LE) and prepend BOM
        Encoding encoding = Encoding.Unicode; // UTF-16 LE
        byte[] preamble = encoding.GetPreamble(); // Returns 2-byte BOM for UTF-16 LE
        byte[] contentBytes = encoding.GetBytes(contents);
        byte[] fullBytes = preamble.Concat(contentBytes).ToArray();

        using var sftp = new SftpClient(ftpHost, port, username, password);
        sftp.Connect();

        using var stream = new MemoryStream(fullBytes);
        sftp.UploadFile(stream, remotePath, true);

        sftp.Disconnect();
    }
}
