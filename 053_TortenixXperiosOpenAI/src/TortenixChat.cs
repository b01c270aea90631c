using Azure;
using Azure.AI.OpenAI;
using System;
using System.Linq;
using System.Threading.Tasks;

namespace Tortenix.Xperios.OpenAI
{
    public class TortenixChat
    {
        const string api_base = "https://chat-service.openai.example/";
        const string searchEndpoint = "https://help-search.search.example";
        const string searchKey = "<search-key>";
        const string apiKey = "<api-key>";


        /// <summary>
        /// The client is built as soon as the object is created, so SendPromptAsync can be called
        /// before OpenChat, but then the options carry no deployment name.
        /// </summary>
        public OpenAIClient TortenixAIClient { get; set; } = new OpenAIClient(new Uri(api_base), new AzureKeyCredential(apiKey));

        public ChatCompletionsOptions chatCompletionsOptions { get; set; } = new ChatCompletionsOptions();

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

        public void OpenChat(TemplateEnum Template)
        {
            SelectedTemplate = Template;

            string DeploymentName;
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

            // The client is rebuilt on every OpenChat with the same endpoint and key as the
            // initial one.
            TortenixAIClient = new OpenAIClient(new Uri(api_base), new AzureKeyCredential(apiKey));

            // Replacing the options object drops every message from an earlier chat, so calling
            // OpenChat again starts a fresh conversation.
            chatCompletionsOptions = new ChatCompletionsOptions()
            {
                DeploymentName = DeploymentName,
                Messages =
                {
                    new ChatRequestSystemMessage("Hello"),
                },
                MaxTokens = 2000,
                Temperature = 0,
                FrequencyPenalty = 0,
                PresencePenalty = 0
            };

            // Only the None template, and any value outside the enum, leaves the index empty; in
            // that case no search extension is attached and the model answers without the help
            // documents.
            if (IndexName != "")
            {
                chatCompletionsOptions.AzureExtensionsOptions = new AzureChatExtensionsOptions()
                {
                    Extensions =
                        {
                            new AzureCognitiveSearchChatExtensionConfiguration()
                            {
                                SearchEndpoint = new Uri(searchEndpoint),
                                IndexName = IndexName,
                                Key = searchKey,
                            }
                        }
                };
            }

            // A value outside the enum matches no case and keeps only the opening system message.
            switch (SelectedTemplate)
            {
                case TemplateEnum.ParentPortalUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are Parent with children in education and use the Xperios Portal to apply for lessons, track your childs progress and communicate with the teacher"));
                    break;
                case TemplateEnum.TeacherPortalUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are a UK Music Teacher in the UK and use the Xperios Portal to manage your diary and the pupils you teach"));
                    break;
                case TemplateEnum.SchoolPortalUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are a UK School who use the Xperios Portal to view and manage teachers and pupils"));
                    break;
                case TemplateEnum.AdminUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are a administrator who uses Xperios to manage the business"));
                    break;
                case TemplateEnum.BrochureUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are a person who is visiting the Xperios brochure web site and are asking questions about Xperios"));
                    break;
                case TemplateEnum.DatabaseUser:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are an SQL assistant who will generate SQL code"));
                    // The SQL rules are sent as user messages after the system message, so they
                    // sit in the history ahead of every question the user asks.
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("Don't provide an explanation of the sql or the document ref and restrict your answers to just the SQL Code"));
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("Don't provide document ref"));
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("I have provided you with schema from which you will create SQL statements"));
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("Only use the tables I have given you"));
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("Add the table alias to the returned columns"));
                    chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage("This is a SQL Server Database"));
                    break;
                case TemplateEnum.None:
                    chatCompletionsOptions.Messages.Add(new ChatRequestSystemMessage("You are a UK music educator"));
                    break;
            }
        }

        /// <summary>
        /// Clearing removes the role instructions as well, so later prompts go out with no system
        /// message until OpenChat is called again; the deployment and search settings stay.
        /// </summary>
        public void ClearChat()
        {
            chatCompletionsOptions.Messages.Clear();
        }

        public async Task<string> SendPromptAsync(string prompt)
        {
            string ChatReply = string.Empty;

            try
            {
                // The prompt is appended to the shared message list and never removed, so each
                // call resends every earlier question; replies are not added, so the model sees
                // past questions without its past answers.
                chatCompletionsOptions.Messages.Add(new ChatRequestUserMessage(prompt));

                var response = await TortenixAIClient.GetChatCompletionsAsync(chatCompletionsOptions);

                // With several choices their texts are joined with no separator; a choice with
                // null content adds nothing.
                foreach (var choice in response.Value.Choices)
                {
                    ChatReply += choice.Message.Content;
                }
            }
            catch (Exception ex)
            {
                // Any failure, including a rejected request, is returned as text rather than
                // thrown, so callers cannot tell an error reply from a model reply by type.
                ChatReply = "Sorry but have run into a problem " + ex.Message;
            }

            return ChatReply;

        }


    }
}
