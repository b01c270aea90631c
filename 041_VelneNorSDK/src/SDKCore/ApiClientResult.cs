namespace VelneNor.SDKCore;

/// <summary>
/// Outcome of one call to the web api: Data when Success, else ErrorMessage and, for an http
/// error reply, its StatusCode.
/// </summary>
public class ApiClientResult<T>
{
    public bool Success { get; set; }
    public T Data { get; set; }
    public string ErrorMessage { get; set; }
    public int StatusCode { get; set; }
}
