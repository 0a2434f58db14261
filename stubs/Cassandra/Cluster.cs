// Stand-in for the DataStax Cassandra C# driver, written for this project: Builder, SocketOptions and Cluster.
// The "cluster" is one SQLite file named after the first contact point's address (the port is ignored):
// Path.GetTempPath()/cassandra-<address>.db, e.g. /tmp/cassandra-127.0.0.1.db.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace Cassandra
{
    public class Builder
    {
        IPAddress contactPoint;

        public SocketOptions SocketOptions { get; } = new SocketOptions();

        public Builder AddContactPoint(IPAddress address)
        {
            if (contactPoint == null) contactPoint = address;
            return this;
        }

        public Builder AddContactPoint(IPEndPoint endPoint) => AddContactPoint(endPoint.Address);

        // A host name is resolved as the driver does; an unknown name throws.
        public Builder AddContactPoint(string address) => AddContactPoint(Dns.GetHostAddresses(address)[0]);

        // SQLite has no users: the credentials are accepted as given.
        public Builder WithCredentials(string username, string password) => this;

        // The rows of a result are always read at once.
        public Builder WithoutRowSetBuffering() => this;

        public Cluster Build()
        {
            if (contactPoint == null) throw new ArgumentException("Cannot build a cluster without contact points");
            string name = "cassandra-" + contactPoint.ToString().Replace(':', '_') + ".db";
            return new Cluster(Path.Combine(Path.GetTempPath(), name));
        }
    }

    // There is no socket: keep-alive has nothing to act on.
    public class SocketOptions
    {
        public SocketOptions SetKeepAlive(bool keepAlive) => this;
    }

    public class Cluster : IDisposable
    {
        readonly string file;
        readonly List<ISession> sessions = new List<ISession>();

        internal Cluster(string file) { this.file = file; }

        public static Builder Builder() => new Builder();

        public ISession Connect() => Connect(null);

        public ISession Connect(string keyspace)
        {
            var session = new Session(file, keyspace);
            sessions.Add(session);
            return session;
        }

        public void Shutdown(int timeoutMs)
        {
            foreach (var session in sessions) session.Dispose();
            sessions.Clear();
        }

        public void Dispose() => Shutdown(-1);
    }
}
