// Stand-in for SQL Server: the entry point. Opens (and on first use creates) the SQLite database
// file, runs the given scripts when the file is new, then answers TDS clients on 127.0.0.1:<port>.
using System.Net;
using System.Net.Sockets;
using SqlServerStandIn;

if (args.Length < 2)
{
    Console.Error.WriteLine("usage: SqlServer <port> <database file> [<sql script>...]");
    return 2;
}
int port = int.Parse(args[0]);
string strFile = Path.GetFullPath(args[1]);
bool blnNew = !File.Exists(strFile) || new FileInfo(strFile).Length == 0;
var db = new Database(strFile);
if (blnNew)
{
    using var engine = new Engine(db);
    foreach (string strScript in args.Skip(2))
    {
        try { engine.RunScript(File.ReadAllText(strScript)); }
        catch (Exception ex)
        {
            Console.Error.WriteLine($"{strScript}: {ex.Message}");
            engine.Dispose();
            File.Delete(strFile);
            return 1;
        }
    }
}
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"listening on 127.0.0.1:{port}");
Console.Out.Flush();
while (true)
{
    TcpClient client = listener.AcceptTcpClient();
    new Thread(() => new Session(client, db).Run()) { IsBackground = true }.Start();
}
