// Stand-in for FacebookAPI (a client of the Facebook Graph API), which can't be had: the service is not
// reachable from here, so every call that would ask it fails with a FacebookAPIException.
using System;
using System.Collections.Generic;

namespace Facebook
{
    public class FacebookAPIException : Exception
    {
        public FacebookAPIException(string message) : base(message) { }
    }

    public class FacebookAPI
    {
        private const string NotReachable = "The Facebook service is not reachable.";

        public FacebookAPI(string accessToken)
        {
        }

        public string UserId
        {
            get { throw new FacebookAPIException(NotReachable); }
        }

        public long Post(string relativePath, Dictionary<string, string> parameters)
        {
            throw new FacebookAPIException(NotReachable);
        }

        public long PostPhotos(string message, List<string> fileNames)
        {
            throw new FacebookAPIException(NotReachable);
        }
    }
}
