/*
 * Reads a connection string from Total.xml beside the executing assembly at construction, then
 * opens SQL Server connections with it, either a single shared one or one the caller passes.
 */
using System;
using System.Data.SqlClient;
using System.Reflection;
using System.IO;
using System.Xml;
using System.Data;

namespace Abd
{
	public class Abd
	{
		public String Conect;
		public String url_Conect1;
		public String url_Conect2;
		public String url_Conect3;

		private SqlConnection cnn = new SqlConnection();
		public Abd()
		{
			Leer();
		}

		public SqlConnection Abrir()
        {
            // ConnectionString may only be set while closed, so an open connection is returned
            // unchanged.
            if (cnn.State == ConnectionState.Closed)
            {
                cnn.ConnectionString = Conect;
				cnn.Open();
            }
			return cnn;
        }

		public void Abrir(ref SqlConnection sqlc)
        {
            if (sqlc.State == ConnectionState.Closed)
            {
                sqlc.ConnectionString = Conect;
				sqlc.Open();
            }
        }

		public void Cerrar(ref SqlConnection sqlc)
		{
			sqlc.Close();
		}

		public void Leer()
		{
			//obtener ubicación de este assembly
			Assembly assembly = Assembly.GetExecutingAssembly();
			string path = assembly.Location;
			string strWorkPath = path;
			strWorkPath = Path.GetDirectoryName(path);
			FileInfo infFile = new FileInfo(strWorkPath + "\\Total.xml");
			try
			{
				XmlDocument doc = new XmlDocument();
				doc.XmlResolver = null;
				doc.Load(infFile.FullName);
				// Scans only the first child of the first configuration element; if several add
				// entries have key Conect, the last wins.
				foreach (XmlNode node in (doc.GetElementsByTagName("configuration").Item(0)).ChildNodes.Item(0))
				{
					if (node.Name == "add")
					{
						if (node.Attributes.GetNamedItem("key").Value == "Conect")
						{
							Conect = node.Attributes.GetNamedItem("value").Value;
						}
					}
				}
			}
			catch (Exception ex)
			{
				 // Failures are only printed, so Conect keeps its previous value.
				 Console.WriteLine("Error al leer al intentar leer el total.xml " + ex.Message);
			}
		}
	}
}
