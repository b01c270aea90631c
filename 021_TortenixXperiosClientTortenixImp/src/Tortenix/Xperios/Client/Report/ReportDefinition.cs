/*
 * Describes the JSON report layout that ExportManager reads: a root Band with optional header,
 * detail and footer areas, an optional nested ChildBand and a DataColumn whose change starts a new
 * group. Each Area becomes one output line built from its Sections, each a fixed-width piece of
 * text.
 */
using System.Text.Json;
using System.Text.Json.Serialization;

namespace Tortenix.Xperios.Client.Report;

public class ReportDefinition
{
    public string Name { get; set; } = "";
    public Band? Report { get; set; } 
}

public class Band
{
    public Header? Header { get; set; }
    public Detail? Detail { get; set; }
    public Footer? Footer { get; set; }
    public Band? ChildBand { get; set; }
    /// <summary>
    /// When null, the band breaks only at the first row, at the end, and when its parent band
    /// breaks.
    /// </summary>
    public string? DataColumn { get; set; }
}
public class Header
{
    public List<Area>? Areas { get; set; }
}
public class Detail
{
    public List<Area>? Areas { get; set; }
}
public class Footer
{
    public List<Area>? Areas { get; set; }
}
public class Area
{
    public string Name { get; set; } = "";
    public List<Section>? Sections { get; set; }
}
public class Section
{
    public int Length { get; set; }
    public string Value { get; set; } = "";
    public string PadLeft { get; set; } = "";
    public string PadRight { get; set; } = "";
    public string Format { get; set; } = "";
    /// <summary>
    /// Defaults to 1; the formatters skip scaling when it is 0, so 0 and 1 both leave values
    /// unchanged.
    /// </summary>
    public double Multiplier { get; set; } = 1;

    [JsonConverter(typeof(SectionTypeEnumConverter))]
    public SectionTypeEnum Type { get; set; }

    public enum SectionTypeEnum
    {
        Field,
        Text,
        Fill,
        Sum,
        Count,
        RowNo
    }           
}

public class SectionTypeEnumConverter : JsonConverter<Section.SectionTypeEnum>
{
    /// <summary>
    /// Accepts a string token only and matches enum names ignoring case, so "rowno" gives RowNo.
    /// Every failure is rethrown as a JsonException that wraps the first message.
    /// </summary>
    public override Section.SectionTypeEnum Read(ref Utf8JsonReader reader, Type typeToConvert, JsonSerializerOptions options)
    {
        try
        {
            if (reader.TokenType != JsonTokenType.String)
            {
                throw new JsonException($"Invalid Section Type of " + reader.GetString() + " found");
            }

            // Convert the string to your enum value
            return (Section.SectionTypeEnum)Enum.Parse(typeof(Section.SectionTypeEnum), reader.GetString() ?? throw new JsonException("Expected a string but found null."), true);
        }
        catch (Exception ex) {
            throw new JsonException("Invalid Section Type found - (" + ex.Message + ")");
        }            
    }

    public override void Write(Utf8JsonWriter writer, Section.SectionTypeEnum value, JsonSerializerOptions options)
    {
        // Convert the enum value back into a string
        writer.WriteStringValue(value.ToString());
    }
}
