// Stand-in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo / .Common).
// The real SMO reads SQL Server's own catalogs, which the program's SQL Server stand-in does not
// have, so this holds only what the program calls: a Server made on a ServerConnection that wraps
// an ADO.NET connection. Like SMO, nothing connects until the connection is used.
using System.Data.SqlClient;

namespace Microsoft.SqlServer.Management.Common {
	public class ServerConnection {
		private readonly SqlConnection _connection;

		public ServerConnection(SqlConnection sqlConnection) {
			_connection = sqlConnection;
		}
	}
}

namespace Microsoft.SqlServer.Management.Smo {
	using Microsoft.SqlServer.Management.Common;

	public class Server {
		private readonly ServerConnection _connectionContext;

		public Server(ServerConnection serverConnection) {
			_connectionContext = serverConnection;
		}
	}
}
