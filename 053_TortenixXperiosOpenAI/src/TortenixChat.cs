/*
 * Runs one chat session against an Azure OpenAI deployment. OpenChat picks a deployment and an
 * optional Azure AI Search index from the chosen template, rebuilds the client, seeds the shared
 * message history and sets the completion options. SendPromptAsync then adds each prompt to that
 * history and sends the whole list, so the model sees the seeded instructions and every earlier
 * prompt. OpenChat should run first, because it is the only place DeploymentName is set.
 */
using Azure;
using Azure.AI.OpenAI;
using Azure.AI.OpenAI.Chat;
using OpenAI.Chat;
using System.Collections.Generic;
using System;
using System.Linq;
using System.Threading.Tasks;

namespace Tortenix.Xperios.OpenAI
{
    public class TortenixChat
    {
        /// <summary>
        /// These endpoint and key constants feed both the client property's initializer and the
        /// client rebuilt in OpenChat.
        /// </summary>
        const string api_base = "https://chat-service.openai.example/";
        const string searchEndpoint = "https://help-search.search.example";
        const string searchKey = "<search-key>";
        const string apiKey = "<api-key>";


        /// <summary>
        /// The client is built as soon as the object is created, so SendPromptAsync can be called
        /// before OpenChat, but then no deployment name is set.
        /// </summary>
        public AzureOpenAIClient TortenixAIClient { get; set; } = new AzureOpenAIClient(new Uri(api_base), new AzureKeyCredential(apiKey));

        /// <summary>
        /// OpenChat replaces this whole object, so any options set before calling OpenChat are
        /// discarded.
        /// </summary>
        public ChatCompletionOptions chatCompletionsOptions { get; set; } = new ChatCompletionOptions();

        /// <summary>
        /// The full list is sent with every request. It grows by one message per prompt, but the
        /// model's replies are never added to it.
        /// </summary>
        public List<ChatMessage> chatMessages { get; set; } = new List<ChatMessage>();

        /// <summary>
        /// Only OpenChat assigns this. Before that call it keeps its default null value.
        /// </summary>
        string DeploymentName { get; set; }

        TemplateEnum SelectedTemplate { get; set; }

        public enum TemplateEnum
        {
            None,
            TeacherPortalUser,
            ParentPortalUser,
            SchoolPortalUser,
            AdminUser,
            DatabaseUser,
            BrochureUser
        }

        /// <summary>
        /// Every template except DatabaseUser uses the tortenixtest1 deployment. For example,
        /// ParentPortalUser gives tortenixtest1 with help-web-index. None, and any value outside
        /// the named members, reach the else branch and get an empty index name.
        /// </summary>
        public void OpenChat(TemplateEnum Template)
        {
            SelectedTemplate = Template;

            string IndexName;

            if (SelectedTemplate == TemplateEnum.AdminUser)
            {
                DeploymentName = "tortenixtest1";
                IndexName = "help-desktop-index";
            }
            else if(SelectedTemplate == TemplateEnum.ParentPortalUser)
            {
                DeploymentName = "tortenixtest1";
                IndexName = "help-web-index";
            }
            else if (SelectedTemplate == TemplateEnum.TeacherPortalUser)
            {
                DeploymentName = "tortenixtest1";
                IndexName = "help-web-index";
            }
            else if (SelectedTemplate == TemplateEnum.SchoolPortalUser)
            {
                DeploymentName = "tortenixtest1";
                IndexName = "help-web-index";
            }
            else if (SelectedTemplate == TemplateEnum.DatabaseUser)
            {
                DeploymentName = "tortenixsql";
                IndexName = "tortenixsql-index";
            }
            else if (SelectedTemplate == TemplateEnum.BrochureUser)
            {
                DeploymentName = "tortenixtest1";
                IndexName = "brochure-index";
            }
            else
            {
                DeploymentName = "tortenixtest1";
                IndexName = "";
            }

            // This rebuilds the client, replacing any client that was assigned through the
            // property.
            TortenixAIClient = new AzureOpenAIClient(new Uri(api_base), new AzureKeyCredential(apiKey));

            // The history is replaced rather than extended, so reopening a chat starts over with
            // "Hello" as the first system message.
            chatMessages = new List<ChatMessage>()
            {
                new SystemChatMessage("Hello"),
            };
            // A temperature of 0 keeps replies close to repeatable. MaxOutputTokenCount caps each
            // reply at 2000 tokens.
            chatCompletionsOptions = new ChatCompletionOptions()
            {
                MaxOutputTokenCount = 2000,
                Temperature = 0,
                FrequencyPenalty = 0,
                PresencePenalty = 0
            };

            // Only the else branch produces an empty name. In that case no search data source is
            // attached, so the model answers without index results.
            if (IndexName != "")
            {
#pragma warning disable AOAI001
                chatCompletionsOptions.AddDataSource(new AzureSearchChatDataSource()
                {
                    Endpoint = new Uri(searchEndpoint),
                    IndexName = IndexName,
                    Authentication = DataSourceAuthentication.FromApiKey(searchKey),
                });
#pragma warning restore AOAI001
            }

            // A value that matches no case adds nothing here, leaving "Hello" as the only seeded
            // message.
            switch (SelectedTemplate)
            {
                case TemplateEnum.ParentPortalUser:
                    chatMessages.Add(new SystemChatMessage("You are Parent with children in education and use the Xperios Portal to apply for lessons, track your childs progress and communicate with the teacher"));
                    break;
                case TemplateEnum.TeacherPortalUser:
                    chatMessages.Add(new SystemChatMessage("You are a UK Music Teacher in the UK and use the Xperios Portal to manage your diary and the pupils you teach"));
                    break;
                case TemplateEnum.SchoolPortalUser:
                    chatMessages.Add(new SystemChatMessage("You are a UK School who use the Xperios Portal to view and manage teachers and pupils"));
                    break;
                case TemplateEnum.AdminUser:
                    chatMessages.Add(new SystemChatMessage("You are a administrator who uses Xperios to manage the business"));
                    break;
                case TemplateEnum.BrochureUser:
                    chatMessages.Add(new SystemChatMessage("You are a person who is visiting the Xperios brochure web site and are asking questions about Xperios"));
                    break;
                // Besides its system message, DatabaseUser seeds six user messages. These are
                // resent before every prompt as if the user had typed them.
                case TemplateEnum.DatabaseUser:
                    chatMessages.Add(new SystemChatMessage("You are an SQL assistant who will generate SQL code"));
                    chatMessages.Add(new UserChatMessage("Don't provide an explanation of the sql or the document ref and restrict your answers to just the SQL Code"));
                    chatMessages.Add(new UserChatMessage("Don't provide document ref"));
                    chatMessages.Add(new UserChatMessage("I have provided you with schema from which you will create SQL statements"));
                    chatMessages.Add(new UserChatMessage("Only use the tables I have given you"));
                    chatMessages.Add(new UserChatMessage("Add the table alias to the returned columns"));
                    chatMessages.Add(new UserChatMessage("This is a SQL Server Database"));
                    break;
                case TemplateEnum.None:
                    chatMessages.Add(new SystemChatMessage("You are a UK music educator"));
                    break;
            }
        }

        /// <summary>
        /// This also removes the seeded role instructions. The deployment, options and data source
        /// stay, so later prompts go out without a role until OpenChat runs again.
        /// </summary>
        public void ClearChat()
        {
            chatMessages.Clear();
        }

        public async Task<string> SendPromptAsync(string prompt)
        {
            string ChatReply = string.Empty;

            try
            {
                // The prompt is added before the request, so it stays in the history even if the
                // call fails and is resent on the next call.
                chatMessages.Add(new UserChatMessage(prompt));

                // The entire history is sent, with the options and any data source set by
                // OpenChat.
                var response = await TortenixAIClient.GetChatClient(DeploymentName).CompleteChatAsync(chatMessages, chatCompletionsOptions);

                // The reply's content parts are joined with no separator; a part with no text
                // adds nothing.
                foreach (var part in response.Value.Content)
                {
                    ChatReply += part.Text;
                }
            }
            catch (Exception ex)
            {
                // No exception is thrown; the caller receives the error as reply text and can tell
                // it apart only by this prefix.
                ChatReply = "Sorry but have run into a problem " + ex.Message;
            }

            return ChatReply;

        }


    }
}
