/*
 * Sends JSON requests to a versioned web API through one HttpClient shared by every proxy
 * instance, and wraps each outcome in an ApiClientResult instead of throwing. The first
 * constructor call builds the client and picks its base address from DataMgrInstance, and later
 * instances reuse it. SetAccess changes the target by clearing the static client and constructing
 * a throwaway instance so the constructor rebuilds it. Derived classes call GetObjectAsync, which
 * posts through HttpClientActionAsync with the instance's APIKey in a header.
 */
using System.Text.Json;
using VelneNor.SDKCore.Enums;
using VelneNor.SDKCore;
using System.Net.Http.Headers;
using System.Text;

namespace VelneNor.SDK.Base;
/// <summary>
/// building blocks for all apis that use the shared authorisation arrangements
/// </summary>
public class ProxyBase : IDisposable
{
    protected static int SDKVersionNo = 0;
    protected static DatabaseInstanceEnum DatabaseInstance { get; set; } = DatabaseInstanceEnum.Staging;
    protected static DataMgrInstanceEnum DataMgrInstance { get; set; } = DataMgrInstanceEnum.Production;
    internal Guid APIKey = Guid.Empty;
    /// <summary>
    /// Case-insensitive matching lets response properties bind whatever casing the server uses.
    /// </summary>
    private static readonly JsonSerializerOptions JsonSerializerOptions = new() { PropertyNameCaseInsensitive = true };
    private bool disposedValue;

    protected bool UseUnauthorisedAPIService { get; set; } = false;
    protected static HttpClient SecureHttpClient { get; set; }

    public ProxyBase()
    {
        // Only the first instance after startup or after SetAccess builds the client; the
        // ten-minute timeout allows long-running calls and the handler sends the process's default
        // credentials.
        if (SecureHttpClient == null)
        {
            SDKVersionNo = 1;
            HttpClientHandler HTTPClientHandler = new() { UseDefaultCredentials = true };
            SecureHttpClient = new HttpClient(HTTPClientHandler) { Timeout = TimeSpan.FromMinutes(10) };
            // Test and Staging get their own base addresses; any other value, Production included,
            // falls through to the default.
            switch (DataMgrInstance)
            {
                case DataMgrInstanceEnum.Test: SecureHttpClient.BaseAddress = new Uri("https://localhost:44311/api/v1/"); break;
                case DataMgrInstanceEnum.Staging: SecureHttpClient.BaseAddress = new Uri("https://api-connector-staging.example/api/v1/"); break;
                default: SecureHttpClient.BaseAddress = new Uri("https://api-connector.example/api/v1/"); break;
            }
        }
    }

    /// <summary>
    /// Clearing the client and building a new one points every proxy at the chosen server.
    /// Instances that already exist reach the static property, which then holds the new client.
    /// </summary>
    public static void SetAccess(DataMgrInstanceEnum dataMgrInstance, DatabaseInstanceEnum databaseInstance)
    {
        DataMgrInstance = dataMgrInstance;
        DatabaseInstance = databaseInstance;
        // Nulling first makes the constructor below build a fresh client; the instance itself is
        // thrown away at once.
        SecureHttpClient = null;
        new ProxyBase().Dispose();
    }

    protected async Task<ApiClientResult<T>> GetObjectAsync<T>(string Api, string query, object Body)
    {
        // For example Api "OpenAI/Query" with query "" yields "OpenAI/Query?"; the request is
        // always a POST.
        string Endpoint = $"{Api}?{query}";
        return await HttpClientActionAsync<T>(HttpMethod.Post, Endpoint, Body);
    }

    /// <summary>
    /// final link to the web api
    /// </summary>
    private async Task<ApiClientResult<T>> HttpClientActionAsync<T>(HttpMethod httpMethod, string URL, object Body = null)
    {
        ApiClientResult<T> Result = new();

        // Every failure, including network errors and JSON that cannot be deserialized, is caught
        // here, so callers must check Success; StatusCode stays unset in that case.
        try
        {
            using var request = new HttpRequestMessage(httpMethod, URL);
            request.Headers.Add("X-API-KEY", APIKey.ToString());

            if (Body != null)
            {
                string StrConstructBody = JsonSerializer.Serialize(Body);
                StringContent StringContentResult = new(StrConstructBody, Encoding.UTF8, "application/json");
                request.Content = StringContentResult;
            }

            using var response = await SecureHttpClient.SendAsync(request);
            {
                if (response.IsSuccessStatusCode)
                {
                    using Stream ResponseStream = await response.Content.ReadAsStreamAsync().ConfigureAwait(false);
                    Result.Success = true;
                    Result.Data = await JsonSerializer.DeserializeAsync<T>(ResponseStream, JsonSerializerOptions).ConfigureAwait(false);
                }
                else
                {
                    // The raw error body goes into the message alongside the numeric status code.
                    string StrConstructBody = await response.Content.ReadAsStringAsync().ConfigureAwait(false);
                    Result.Success = false;
                    Result.ErrorMessage = $"Http Error {StrConstructBody}";
                    Result.StatusCode = (int)response.StatusCode;
                }
            }
        }
        catch (Exception ex)
        {
            Result.Success = false;
            Result.ErrorMessage = $"Http Error {ex.Message}";
        }
        return Result;
    }

    #region IDisposable

    protected virtual void Dispose(bool disposing)
    {
        if (!disposedValue)
        {
        }
        disposedValue = true;
    }

    public void Dispose()
    {
        // Do not change this code, put clean-up code in in Dispose(bool disposing) above.
        Dispose(disposing: true);
    }
    #endregion
}
