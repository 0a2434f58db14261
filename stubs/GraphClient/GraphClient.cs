// Stand-in for Microsoft.Azure.ActiveDirectory.GraphClient, written for this project (AdLogin.vb): plain Graph REST calls.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Microsoft.Azure.ActiveDirectory.GraphClient
{
    public interface IGroup
    {
        string ObjectId { get; set; }
        string DisplayName { get; set; }
    }

    public class Group : IGroup
    {
        public string ObjectId { get; set; }
        public string DisplayName { get; set; }
    }

    public class PagedCollection<T>
    {
        public IReadOnlyList<T> CurrentPage { get; internal set; }
    }

    public class ActiveDirectoryClient
    {
        private readonly Uri serviceRoot;
        private readonly Func<Task<string>> accessTokenGetter;

        public ActiveDirectoryClient(Uri serviceRoot, Func<Task<string>> accessTokenGetter)
        {
            this.serviceRoot = serviceRoot;
            this.accessTokenGetter = accessTokenGetter;
        }

        public UserFetcher Me => new UserFetcher(this);
        public GroupCollection Groups => new GroupCollection(this);

        // Calls {root}/{path}?api-version=1.6 with the bearer token; a body means POST. Returns the answer's "value".
        internal async Task<JToken> CallAsync(string path, object body)
        {
            string url = serviceRoot.AbsoluteUri.TrimEnd('/') + "/" + path + "?api-version=1.6";
            using (var web = new WebClient { Encoding = Encoding.UTF8 })
            {
                web.Headers[HttpRequestHeader.Authorization] = "Bearer " + await accessTokenGetter();
                web.Headers[HttpRequestHeader.Accept] = "application/json";
                string answer;
                if (body == null)
                    answer = await web.DownloadStringTaskAsync(url);
                else
                {
                    web.Headers[HttpRequestHeader.ContentType] = "application/json";
                    answer = await web.UploadStringTaskAsync(url, JsonConvert.SerializeObject(body));
                }
                return JObject.Parse(answer)["value"];
            }
        }
    }

    public class UserFetcher
    {
        private readonly ActiveDirectoryClient client;
        internal UserFetcher(ActiveDirectoryClient client) { this.client = client; }

        public async Task<IEnumerable<string>> GetMemberGroupsAsync(bool securityEnabledOnly)
        {
            JToken value = await client.CallAsync("me/getMemberGroups", new { securityEnabledOnly });
            return value.ToObject<List<string>>();
        }
    }

    public class GroupCollection
    {
        private readonly ActiveDirectoryClient client;
        internal GroupCollection(ActiveDirectoryClient client) { this.client = client; }

        public GroupQuery Where(Func<IGroup, bool> predicate) => new GroupQuery(client, predicate);
    }

    public class GroupQuery
    {
        internal readonly ActiveDirectoryClient Client;
        internal readonly Func<IGroup, bool> Predicate;
        internal GroupQuery(ActiveDirectoryClient client, Func<IGroup, bool> predicate) { Client = client; Predicate = predicate; }
    }
}

namespace Microsoft.Azure.ActiveDirectory.GraphClient.Extensions
{
    public static class QueryExtensions
    {
        // GET {root}/groups, then keep the groups the caller's predicate accepts.
        public static async Task<PagedCollection<IGroup>> ExecuteAsync(this GroupQuery query)
        {
            JToken value = await query.Client.CallAsync("groups", null);
            List<IGroup> groups = value.ToObject<List<Group>>().Where(query.Predicate).ToList<IGroup>();
            return new PagedCollection<IGroup> { CurrentPage = groups };
        }
    }
}
