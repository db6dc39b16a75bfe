/*
 * Drives a TweetSharp session for one Twitter account. It either runs the verifier-based OAuth
 * flow or reuses a saved token pair, and then posts tweets, with or without uploaded media. The
 * instance holds the service and both tokens, so GetAuthorizeUriAsync must run before Verify on
 * the same object. Verify or Authenticate must succeed before any sendTweet. Every call blocks
 * until the service answers.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using TweetSharp;

namespace OBLEVIO.TwitterApi
{
    public class TwitterApi
    {
        /// <summary>
        /// Built once per instance with the consumer credentials; AuthenticateWith later attaches
        /// user tokens to this same object, and every other method relies on that.
        /// </summary>
        TwitterService service = new TwitterService(ConsumerKey, ConsumerSecret);
        /// <summary>
        /// Set by GetAuthorizeUriAsync and read by Verify.
        /// </summary>
        OAuthRequestToken requestToken;
        OAuthAccessToken access;
        private const int MAX_TWEET_LENGTH = 140;
        private const string ConsumerKey = "YOUR_CONSUMER_KEY";
        private const string ConsumerSecret = "YOUR_CONSUMER_SECRET";

        public string GetAuthorizeUriAsync()
        {
            // Makes up to nine attempts, with i running from 1 to 9. A null token retries at once,
            // while an ArgumentNullException waits 250 ms first; other exceptions propagate.
            for(int i = 1; i < 10; i++)
            {
                try
                {
                    requestToken = service.GetRequestToken();
                    if(requestToken != null)
                    {
                        break;
                    }
                }
                catch(System.ArgumentNullException)
                {
                    System.Threading.Thread.Sleep(250);
                }
            }

            if(requestToken == null)
            {
                // Callers get an empty string instead of an exception when every attempt failed.
                return string.Empty;
            }

            return service.GetAuthorizationUri(requestToken).ToString();
        }

        public bool Verify(string verifier, out string token, out string tokenSecret)
        {
            // Exchanges the verifier against the request token saved earlier; the resulting pair
            // is also handed out so a later Authenticate can skip this flow.
            access = service.GetAccessToken(requestToken, verifier);
            service.AuthenticateWith(access.Token, access.TokenSecret);

            token = access.Token;
            tokenSecret = access.TokenSecret;

            // A positive user id is taken as proof that the exchange worked.
            return access.UserId > 0;
        }

        public bool Authenticate(string token, string tokenSecret)
        {
            // Tokens are attached before the check, so the service keeps them even when the check
            // returns false.
            service.AuthenticateWith(token, tokenSecret);

            // try to get user data to check token
            return (service.VerifyCredentials(new VerifyCredentialsOptions()) != null);
        }

        public void sendTweet(string value)
        {
            // With its leading space the link is 22 characters, leaving 118 for the text. A
            // 130-character value is cut to its first 118 characters before the link is appended,
            // giving exactly 140.
            string link = " https://goo.gl/Z5PC7s";

            if (value == null || value.Length == 0)
            {
                return;
            }

            if(value.Length > (MAX_TWEET_LENGTH - link.Length))
            {
                value = value.Substring(0, MAX_TWEET_LENGTH - link.Length);
            }

            var options = new SendTweetOptions { Status = value + link };
            
            var asyncResult = service.BeginSendTweet(options);
            // Sleep(0) only gives up the rest of the time slice. The wait on the handle then
            // blocks until the post finishes, and EndSendTweet completes it.
            Thread.Sleep(0);
            asyncResult.AsyncWaitHandle.WaitOne();
            service.EndSendTweet(asyncResult);
        }

        public void sendTweet(string value, IDictionary<string, Stream> dict)
        {
            if (value == null || value.Length == 0)
            {
                return;
            }

            // No link is appended here, so the whole 140 characters are available to the text.
            if (value.Length > (MAX_TWEET_LENGTH))
            {
                value = value.Substring(0, MAX_TWEET_LENGTH);
            }

            List<string> mediaIdList = new List<string>();
            // Each entry is uploaded in its own call, in the dictionary's enumeration order, with
            // its key as the file name; an empty dictionary posts text only.
            foreach (KeyValuePair<string, Stream> item in dict)
            {
                // Upload a media file
                var uploadMediaOptions = new UploadMediaOptions
                {
                    Media = new MediaFile
                    {
                        FileName = item.Key,
                        Content = item.Value
                    }
                };

                var uploadMediaResult = service.UploadMedia(uploadMediaOptions);
                mediaIdList.Add(uploadMediaResult.Media_Id);
            }

            var sendTweetOptions = new SendTweetOptions
            {
                Status = value,
                MediaIds = mediaIdList,
            };

            // Posts with the same blocking wait as the plain overload.
            var asyncResult = service.BeginSendTweet(sendTweetOptions);
            Thread.Sleep(0);
            asyncResult.AsyncWaitHandle.WaitOne();
            service.EndSendTweet(asyncResult);
        }
    }
}
