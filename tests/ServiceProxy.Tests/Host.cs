// Test support: AutoMapper configured once as the host configures it, and the stand-in server run
// in-process on a free loopback port (xunit collection "server").
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using AutoMapper;
using Calrevel.Connect.DrataLin.ServiceProxy;
using Xunit;

// AutoMapper's configuration is static, as in the host, so tests do not run in parallel.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ServiceProxy.Tests
{
    public static class Host
    {
        private static readonly Lazy<bool> Mapping = new Lazy<bool>(() =>
        {
            Mapper.Initialize(c => c.AddProfile<ConnectApiMapperProfile>());
            return true;
        });

        public static void ConfigureMapper() => _ = Mapping.Value;
    }

    public sealed class ServerFixture : IDisposable
    {
        public ServerFixture()
        {
            Host.ConfigureMapper();
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            BaseUri = new Uri("http://127.0.0.1:" + port + "/");
            Server = new DrataLinServer.Server(BaseUri.AbsoluteUri, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.json"));
            Server.Start();
        }

        public Uri BaseUri { get; }

        public DrataLinServer.Server Server { get; }

        public void Dispose() => Server.Dispose();
    }

    [CollectionDefinition("server")]
    public class ServerCollection : ICollectionFixture<ServerFixture>
    {
    }
}
