// Stand-in for TweetSharp (a Twitter client library, not served), with only the members 034 TwitterApi calls.
// A plain client of Twitter's REST paths (OAuth 1.0a PIN flow, media upload, status update) without request
// signing. Its base address is the setting TWITTER_API_BASE (environment), else https://api.twitter.com/.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;

namespace TweetSharp
{
    public class OAuthRequestToken
    {
        public string Token { get; set; }
        public string TokenSecret { get; set; }
    }

    public class OAuthAccessToken
    {
        public string Token { get; set; }
        public string TokenSecret { get; set; }
        public int UserId { get; set; }
        public string ScreenName { get; set; }
    }

    public class VerifyCredentialsOptions { }

    public class MediaFile
    {
        public string FileName { get; set; }
        public Stream Content { get; set; }
    }

    public class UploadMediaOptions
    {
        public MediaFile Media { get; set; }
    }

    public class TwitterUploadedMedia
    {
        public string Media_Id { get; set; }
    }

    public class SendTweetOptions
    {
        public string Status { get; set; }
        public IEnumerable<string> MediaIds { get; set; }
    }

    public class TwitterUser
    {
        public long Id { get; set; }
        public string ScreenName { get; set; }
    }

    public class TwitterStatus
    {
        public long Id { get; set; }
        public string Text { get; set; }
    }

    public class TwitterService
    {
        private readonly string consumerKey;
        private readonly string consumerSecret;
        private string token;
        private string tokenSecret;

        public TwitterService(string consumerKey, string consumerSecret)
        {
            this.consumerKey = consumerKey;
            this.consumerSecret = consumerSecret;
        }

        private static string BaseAddress
        {
            get { return Environment.GetEnvironmentVariable("TWITTER_API_BASE") ?? "https://api.twitter.com/"; }
        }

        private string Send(HttpMethod method, string path, HttpContent content, string requestToken = null)
        {
            using (var client = new HttpClient())
            using (var request = new HttpRequestMessage(method, new Uri(new Uri(BaseAddress), path)) { Content = content })
            {
                request.Headers.TryAddWithoutValidation("Authorization", string.Format(
                    "OAuth oauth_consumer_key=\"{0}\", oauth_token=\"{1}\"", Uri.EscapeDataString(consumerKey), Uri.EscapeDataString(requestToken ?? token ?? "")));
                using (HttpResponseMessage response = client.SendAsync(request).Result)
                {
                    string body = response.Content.ReadAsStringAsync().Result;
                    if (!response.IsSuccessStatusCode) throw new WebException(path + ": " + (int)response.StatusCode + " " + body);
                    return body;
                }
            }
        }

        private static Dictionary<string, string> Form(string body)
        {
            return body.Split('&').Select(p => p.Split(new[] { '=' }, 2)).Where(p => p.Length == 2)
                .ToDictionary(p => p[0], p => Uri.UnescapeDataString(p[1]));
        }

        public OAuthRequestToken GetRequestToken()
        {
            var f = Form(Send(HttpMethod.Post, "oauth/request_token", new FormUrlEncodedContent(new Dictionary<string, string> { { "oauth_callback", "oob" } })));
            return new OAuthRequestToken { Token = f["oauth_token"], TokenSecret = f["oauth_token_secret"] };
        }

        public Uri GetAuthorizationUri(OAuthRequestToken requestToken)
        {
            return new Uri(new Uri(BaseAddress), "oauth/authorize?oauth_token=" + Uri.EscapeDataString(requestToken.Token));
        }

        public OAuthAccessToken GetAccessToken(OAuthRequestToken requestToken, string verifier)
        {
            var f = Form(Send(HttpMethod.Post, "oauth/access_token",
                new FormUrlEncodedContent(new Dictionary<string, string> { { "oauth_verifier", verifier } }), requestToken.Token));
            int userId;
            int.TryParse(f.ContainsKey("user_id") ? f["user_id"] : "0", out userId);
            return new OAuthAccessToken { Token = f["oauth_token"], TokenSecret = f["oauth_token_secret"], UserId = userId, ScreenName = f.ContainsKey("screen_name") ? f["screen_name"] : null };
        }

        public void AuthenticateWith(string token, string tokenSecret)
        {
            this.token = token;
            this.tokenSecret = tokenSecret;
        }

        /// <summary>The user the tokens belong to, or null when Twitter refuses them.</summary>
        public TwitterUser VerifyCredentials(VerifyCredentialsOptions options)
        {
            try
            {
                JObject user = JObject.Parse(Send(HttpMethod.Get, "1.1/account/verify_credentials.json", null));
                return new TwitterUser { Id = (long)user["id"], ScreenName = (string)user["screen_name"] };
            }
            catch (Exception)
            {
                return null;
            }
        }

        public TwitterUploadedMedia UploadMedia(UploadMediaOptions options)
        {
            var content = new MultipartFormDataContent();
            content.Add(new StreamContent(options.Media.Content), "media", options.Media.FileName);
            JObject media = JObject.Parse(Send(HttpMethod.Post, "1.1/media/upload.json", content));
            return new TwitterUploadedMedia { Media_Id = (string)media["media_id_string"] };
        }

        public IAsyncResult BeginSendTweet(SendTweetOptions options)
        {
            var form = new Dictionary<string, string> { { "status", options.Status } };
            if (options.MediaIds != null && options.MediaIds.Any()) form["media_ids"] = string.Join(",", options.MediaIds);
            return Task.Run(() =>
            {
                JObject status = JObject.Parse(Send(HttpMethod.Post, "1.1/statuses/update.json", new FormUrlEncodedContent(form)));
                return new TwitterStatus { Id = (long)status["id"], Text = (string)status["text"] };
            });
        }

        public TwitterStatus EndSendTweet(IAsyncResult result)
        {
            return ((Task<TwitterStatus>)result).Result;
        }
    }
}
