namespace VelneNor.SDKCore.Models.V1;

/// <summary>
/// Body of an OpenAI/Query request.
/// </summary>
public class QueryRequestModel
{
    public Guid Organisation { get; set; }
    public string Query { get; set; }
}

/// <summary>
/// Reply of an OpenAI/Query request: the model's answer as plain text.
/// </summary>
public class QueryResponseModel
{
    public string PlainContent { get; set; }
}
