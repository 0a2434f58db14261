// Stand-in for the SignalR 2 hub "ChatHub" of the POS messaging server, written for this project.
// Login puts the connection in the group of its machine id; SendByMachineId sends a message to every
// connection of that machine, SendByConnectionId to one connection; clients get it as event "Send".
using System;
using System.Configuration;
using System.Threading;
using Microsoft.AspNet.SignalR;
using Microsoft.Owin.Hosting;
using Owin;

public class ChatHub : Hub
{
    public void Login(string machineId, string machineName) => Groups.Add(Context.ConnectionId, machineId).Wait();

    public void SendByMachineId(string machineId, string message) => Clients.Group(machineId).Send(message);

    public void SendByConnectionId(string connectionId, string message) => Clients.Client(connectionId).Send(message);
}

public class Startup
{
    public void Configuration(IAppBuilder app) => app.MapSignalR();
}

static class Program
{
    static void Main()
    {
        string url = ConfigurationManager.AppSettings["url"];
        using (WebApp.Start<Startup>(url))
        {
            Console.WriteLine("ChatHub on " + url);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
