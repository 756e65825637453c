using System;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.IO;
using System.Globalization;
using System.Data;
using System.Data.Odbc;
using System.Xml;
using System.Net.Sockets;
using System.Net;
using System.Net.Mail;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
//Prerequisite logging library:  http://logging.apache.org/log4net/download.html
using log4net;

namespace clsCertificateClasses
{					
	public class clsSecurity
	{
		public string strConnection;
		public string strUserID;
		public string strPassword;
		public int iAgentOwnerID;
		public bool invalid;

		//Registration Key values - DO NOT CHANGE
		public string REGISTRATIONVALUE = "REGISTRATION_VALUE_PLACEHOLDER";
		public string STARTDATE = "1/1/1990";

		public string strLogResults;

		public string strDBType;
		public string strAgentName;

		//Encryption/Decryption Keys (placeholders)
		public byte[] bKey = new byte[] {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24};
		public byte[] IV = new byte[] {1, 2, 3, 4, 5, 6, 7, 8};

		public struct structHostInfo
		{
			public string structHostID;
			public string structAlias;
			public string structIPAddress;
			public string structIPv6Address;
		}

		public clsSecurity()
		{
			strConnection = "";
			strUserID = "";
			strPassword = "";
			invalid = false;

			strLogResults = "";
			strAgentName = "WCollector1";
		}

		/// <summary>
		/// Creates a MD5 hash for a string passed in
		/// </summary>
		public string fcnGenerateHash(string SourceText)
		{
			//Create a buffer block
			byte[] DataBuffer;

			//Create variable set to unicode values of baseString
			UnicodeEncoding Encoding = new UnicodeEncoding();
			DataBuffer = Encoding.GetBytes(SourceText);

			//Compute hash based on source data
			MD5CryptoServiceProvider objMD5 = new MD5CryptoServiceProvider();
			byte [] objMD5Byte = objMD5.ComputeHash(DataBuffer);
			return Convert.ToBase64String(objMD5Byte);
		}


		public string fcnGetIssuedInfo(string strDN, ref ILog logger)
		{
			//This function extracts the issued To and Issued By values
			//from a string passed in based on CN=, OU=, or just =
			int intStart;
			string strTmp = "";

			try
			{
				logger.Debug("Getting issuer name");
				intStart = Strings.InStr(strDN,"CN=",CompareMethod.Binary);
				if (intStart > 0)
				{
					strTmp = fcnParseIssuedInfo(strDN, intStart+3, ref logger);
				}
				else
				{
					intStart = Strings.InStr(strDN,"OU=",CompareMethod.Binary);
					if (intStart > 0)
					{
						strTmp = fcnParseIssuedInfo(strDN, intStart+3, ref logger);
					}
					else
					{
						intStart = Strings.InStr(strDN,"=",CompareMethod.Binary);
						if (intStart > 0)
						{
							strTmp = fcnParseIssuedInfo(strDN, intStart+1, ref logger);
						}
					}
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error getting issued info: " + Ex.Message);
			}
			return strTmp;
		}


		public string fcnParseIssuedInfo(string strDN, int iStart, ref ILog logger)
		{
			//This function formats and cleans up the issued by and issued to information
			//passed in from fcnGetIssuedInfo
			int intEnd;
			string strTmp = "";

			try
			{
				strDN = Strings.Mid(strDN, iStart);
				string strFirst = Strings.Left(strDN,1);
				if (strFirst == "\"")
				{
					intEnd = Strings.InStr(2,strDN,"\"",CompareMethod.Binary);
					strTmp = Strings.Mid(strDN, 2, intEnd - 2);
				}
				else
				{
					intEnd = Strings.InStr(strDN,",",CompareMethod.Binary);
					if (intEnd > 0)
					{
						strTmp = Strings.Left(strDN, intEnd - 1);
					}
					else
					{
						strTmp = strDN;  //no comma delimiter used
					}
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error parsing issued info: " + Ex.Message);
			}
			return strTmp;
		}


		public Int32 fcnCreateLogRecord(ref OdbcConnection connDB, string strProcess, DateTime dateStartTime, string strStatus, ref ILog logger)
		{
			//This function adds an activity record to the server's log table
			//and returns the GUID for that server so that an update can be performed on that record
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataRow objRow;
			DataTable dataTable = new DataTable();
			Int32 lGUID = 0;

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 	

			try
			{
				connection = fcnOpenDBConnection(ref logger);
				logger.Debug("Adding activity to log table");
				dataAdapter = new OdbcDataAdapter("Select fenteno_log_GUID,fenteno_log_Process,fenteno_log_StartTime,fenteno_log_Status from fenteno_log", connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
				dataAdapter.Fill(dataTable);

				//Add new record to record set
				objRow = dataTable.NewRow();
				//Filling the fields

				objRow["fenteno_log_Process"] = strProcess; 
				objRow["fenteno_log_StartTime"] = Strings.FormatDateTime(dateStartTime, DateFormat.GeneralDate);
				objRow["fenteno_log_Status"] = strStatus;
				dataTable.Rows.Add(objRow);

				try
				{
					dataAdapter.Update(dataTable);
					//Get the ID of the last record inserted
					OdbcCommand cmdGetID = new OdbcCommand();

					switch (strDBType)
					{
						case "ORACLE":	//depends upon the driver
							try
							{	//Oracle 10g
								cmdGetID = new OdbcCommand("Select LOG_GUIDGEN.currval from dual",connection);	
								lGUID = Convert.ToInt32(cmdGetID.ExecuteScalar());
								break;							
							}
							catch (Exception ErrOracle)
							{
								logger.Debug("Doesn't seem to be an Oracle database");
								break;	
							}
						default:
							//Assume Microsoft or MYSQL
							try
							{	//assume Microsoft
								cmdGetID = new OdbcCommand("Select @@IDENTITY",connection);	
								lGUID = Convert.ToInt32(cmdGetID.ExecuteScalar());
							}
							catch (Exception ErrMicrosoft)
							{
								logger.Debug("Can't identify the database");
							}
							break;
					}
					logger.Debug("GUID of new activity: " + lGUID);
				}
				catch (Exception Ex)
				{
					logger.Error("Error adding activity to Log table: " + Ex.Message);
					strLogResults = strLogResults + Conversions.ToString(DateAndTime.Now) + " - Error adding to activity Log: " + Ex.Message;
				}

				//dispose:
				dataTable.Dispose();
				dataTable = null;
				objRow = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				objCommandBuilder.Dispose();
				objCommandBuilder = null;

				subCloseDBConnection(ref connection, ref logger);
			}
			catch (Exception Ex)
			{
				logger.Error("Error adding activity Log: " + Ex.Message);
				strLogResults = strLogResults + Conversions.ToString(DateAndTime.Now) + " - Error adding to activity Log: " + Ex.Message;
				subCloseDBConnection(ref connection, ref logger);
			}
			return lGUID;
		}


		public void subUpdateLogRecord(ref OdbcConnection connDB, Int32 iLogGUID, DateTime dateEndTime, string strStatus, ref ILog logger, string strResults = "")
		{
			//This function updates a log table entry and adds 
			//additional information passed into the function
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataRow objRow;
			DataTable dataTable = new DataTable();

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 	
			try
			{
				logger.Debug("Updating activity log table");
				dataAdapter = new OdbcDataAdapter("Select fenteno_log_GUID,fenteno_log_Status,fenteno_log_EndTime,fenteno_log_Results from fenteno_log where fenteno_log_GUID=" + iLogGUID, connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
				dataAdapter.Fill(dataTable);
				//Filling the fields
				logger.Debug("Updating log record: " + iLogGUID + ", Records returned: " + dataTable.Rows.Count);
				if (dataTable.Rows.Count > 0)
				{
					objRow = dataTable.Rows[0];
					objRow["fenteno_log_Status"] = strStatus; 
					objRow["fenteno_log_EndTime"] = Strings.FormatDateTime(dateEndTime, DateFormat.GeneralDate);
					objRow["fenteno_log_Results"] = strResults;
					try
					{
						dataAdapter.Update(dataTable);
					}
					catch (Exception Ex)
					{
						logger.Error("Error updating Log table: " + Ex.Message);
						strLogResults = strLogResults + Conversions.ToString(DateAndTime.Now) + " - Error updating activity Log: " + Ex.Message;
					}
				}
				//dispose:
				dataTable.Dispose();
				dataTable = null;
				objRow = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				objCommandBuilder.Dispose();
				objCommandBuilder = null;
			}
			catch (Exception Ex)
			{
				logger.Error("Error updating activity Log: " + Ex.Message);
				strLogResults = strLogResults + Conversions.ToString(DateAndTime.Now) + " - Error updating activity Log: " + Ex.Message;
			}
		}



		public void subAddCertificates(ref OdbcConnection connDB_old, ref DataTable datatablefromtemp, string strQueryString, ref ILog logger)
		{
			//This function takes a dataTable of certificates and adds them to the database
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";

			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 
			
			logger.Debug("Adding certificates to certificate table");
			dataAdapter = new OdbcDataAdapter(strQueryString, connection);
			objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
			objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
			dataAdapter.Fill(0, 5, dataTable);	//fills dataTable with existing records (0-X) format dataAdapter.Fill(startRecord, numberOfRecords, tableName)
			//Add new record to record set
			try
			{
				dataAdapter.Update(datatablefromtemp);
			}
			catch (Exception Ex)
			{
				logger.Error("Error adding certificate: " + Ex.Message);
			}
			//dispose:
			dataTable.Dispose();
			dataTable = null;
			dataAdapter.Dispose();
			dataAdapter = null;
			objCommandBuilder.Dispose();
			objCommandBuilder = null;
		}

		public int fcnGetOwnerID(ref OdbcConnection connDB, string strHostID, ref ILog logger)
		{
			//This function gets the OwnerID of a host
			DataTable dataTable;
			int iOwnerID = 0;

			try
			{
				dataTable = fcnPullDataFromDB(ref connDB, "Select fenteno_host_OwnerID from fenteno_host where fenteno_host_GUID='" + strHostID.Replace("'", "''") + "'", ref logger);
				if (dataTable.Rows.Count > 0)
				{
					if (!Information.IsDBNull(dataTable.Rows[0]["fenteno_host_OwnerID"]))
					{
						iOwnerID = Convert.ToInt32(dataTable.Rows[0]["fenteno_host_OwnerID"]);
					}
					else
					{
						iOwnerID = iAgentOwnerID;
					}
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Unable to get Host OwnerID:", Ex);
			}
			return iOwnerID;
		}


		public string fcnGetHostID(ref OdbcConnection connDB, string strHost, ref ILog logger)
		{
			//This function gets the machine ID from the database and if it doesn't exist
			//it adds the entry to the database and then reads it again.
			string strTemp = fcnGetHostMachineID(ref connDB, strHost, ref logger);
			if (strTemp == "Created")
			{   //Record wasn't there and was created, so rerun query
				strTemp = fcnGetHostMachineID(ref connDB, strHost, ref logger);
			}
			return strTemp;
		}


		public structHostInfo fcnGetHostNameFromIP(ref string strIP, ref ILog logger)
		{
			//This function gets the hostname from the IP address used.
			IPHostEntry objHostEntry = new IPHostEntry();
			structHostInfo structHost = default(structHostInfo);
			structHost.structHostID = "";
			structHost.structAlias = "";
			structHost.structIPAddress = "";
			structHost.structIPv6Address = "";
			IPAddress objIPAddress = null;

			//remove any subnet mask info passed in
			string hostname = strIP.Split('/').ElementAt(0);

			//https messages ("https://" + hostname + ':" + portNumber)
			string outValue;
			if (Strings.InStr(hostname,".",CompareMethod.Binary) > 0)
			{
				outValue = hostname.Split(':').ElementAt(0);
				hostname = outValue;
			}
			else
			{  //get just the IPv6 address portion
				int iStart = Strings.InStr(hostname,"[",CompareMethod.Binary);
				if (iStart > 0)
				{
					hostname = Strings.Mid(hostname, iStart+1);
					int iEnd = Strings.InStr(hostname, "]", CompareMethod.Binary);
					hostname = Strings.Left(hostname, Math.Max(iEnd - 1, 0));
				}
			}

			//parse it if it is an IP address
			if (IPAddress.TryParse(hostname, out objIPAddress))
			{
				hostname = objIPAddress.ToString();
			}

			try
			{
				//query DNS to get IP address and match to IP protocol addresses
				objHostEntry = Dns.GetHostEntry(hostname);
				structHost.structAlias = objHostEntry.HostName;
				for (int i = 0; i <= objHostEntry.AddressList.Length - 1;i++)
				{
					logger.Debug("Parsing the IP Address");
					if (IPAddress.TryParse(objHostEntry.AddressList.GetValue(i).ToString(),out objIPAddress))
					{
						AddressFamily objAddressFamily = objIPAddress.AddressFamily;
						if (objAddressFamily == AddressFamily.InterNetwork)
						{
							logger.Debug("IPv4 address found");
							structHost.structIPAddress = objHostEntry.AddressList.GetValue(i).ToString();
						}
						else if (objAddressFamily == AddressFamily.InterNetworkV6)
						{
							logger.Debug("IPv6 address found");
							structHost.structIPv6Address = objHostEntry.AddressList.GetValue(i).ToString();
						}
						else
						{
							logger.Debug("Was not an IPv4 or IPv6 address");
							structHost.structIPAddress = strIP;	//write the address found
						}
					}
				}
				logger.Debug("hostname:" + structHost.structAlias + ", IPv4:" + structHost.structIPAddress + ", IPv6:" + structHost.structIPv6Address);
			}
			catch (Exception Ex)
			{
				logger.Debug("Error getting host information from DNS: " + hostname + ", Error: " + Ex.Message);
			}

			try
			{
				if (string.IsNullOrEmpty(structHost.structAlias) == true)
				{  //Alias blank, set to input IP and complete the row
					structHost.structAlias = strIP;
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error setting host values to passed IP:", Ex);
			}
			return structHost;
		}


		public void subAddCertificateToTemp(ref OdbcConnection connDB, X509Certificate2 certSingleCertificate, string strHostID, int iHostOwnerID, string strPath, ref ILog logger)
		{
			//This function adds a certificate to the temp certificate table
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataRow objRow;
			DataTable dataTable = new DataTable();

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 
			
			try
			{
				logger.Debug("Adding certificate to temp table");
				dataAdapter = new OdbcDataAdapter("Select fenteno_temp_GUID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_OwnerID,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Status,fenteno_temp_LastScanDate from fenteno_certificatestemp", connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
				dataAdapter.Fill(dataTable);

				//Add new record to record set
				objRow = dataTable.NewRow();
				//Filling the fields
				objRow["fenteno_temp_GUID"] = dataTable.Rows.Count;
				objRow["fenteno_temp_HostID"] = Convert.ToInt32(strHostID);
				objRow["fenteno_temp_Path"] = strPath;
				objRow["fenteno_temp_OwnerID"] = iHostOwnerID;
				objRow["fenteno_temp_Issuer"] = certSingleCertificate.Issuer;
				objRow["fenteno_temp_Alias"] = certSingleCertificate.FriendlyName;
				objRow["fenteno_temp_Subject"] = certSingleCertificate.Subject;
				objRow["fenteno_temp_Algorithm"] = certSingleCertificate.SignatureAlgorithm.FriendlyName;
				objRow["fenteno_temp_SerialNumber"] = certSingleCertificate.GetSerialNumberString();

				objRow["fenteno_temp_NotBeforeDate"] = Strings.FormatDateTime(Conversions.ToDate(certSingleCertificate.GetEffectiveDateString()), DateFormat.ShortDate);
				objRow["fenteno_temp_NotAfterDate"] = Strings.FormatDateTime(Conversions.ToDate(certSingleCertificate.GetExpirationDateString()), DateFormat.ShortDate);
				objRow["fenteno_temp_LastScanDate"] = Strings.FormatDateTime(DateAndTime.Now, DateFormat.GeneralDate);

				objRow["fenteno_temp_Status"] = "Waiting";
				dataTable.Rows.Add(objRow);

				try
				{
					dataAdapter.Update(dataTable);
				}
				catch (Exception Ex)
				{
					logger.Error("Error adding certificate to temp table: " + Ex.Message);
				}
				//dispose:
				dataTable.Dispose();
				dataTable = null;
				objRow = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				objCommandBuilder.Dispose();
				objCommandBuilder = null;
			}
			catch (Exception Ex)
			{
				logger.Error("Error adding cert to temp: " + Ex.Message);
			}
		}


		public OdbcConnection fcnOpenDBConnection(ref ILog logger)
		{
			OdbcConnection connection = null;

			logger.Debug("Connection string=" + strConnection);

			if (strConnection.Length > 0)
			{
				string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
				connection = new OdbcConnection(myConnectionString);

				try
				{
					connection.Open();
				}
				catch (Exception Ex)
				{
					logger.Error("Error connecting to database", Ex);
				}
			}
			return connection;
		}



		public bool fcnReadPropertiesFile(string strXMLFile, ref ILog logger)
		{
			//This function reads the properties file (XML) for the database connection strings and other values
			XmlDocument myDoc = new XmlDocument();
			myDoc.XmlResolver = null;

			try
			{
				logger.Debug("Reading properties file");
				myDoc.Load(strXMLFile);

				XmlNodeList ParentNodes = myDoc.SelectNodes("SolroVik/ConnectionInfo");
				foreach (XmlNode Node in ParentNodes)
				{
					foreach (XmlNode Child in  Node)
					{
						switch (Strings.UCase(Child.LocalName))
						{
							case "CONNECTION":
								strConnection = Child.InnerText.Trim();
								break;
							case "USERID":
								strUserID = Child.InnerText.Trim();
								break;
							case "PASSWORD":
								strPassword = fcnDecrypt(Child.InnerText.Trim(), ref logger);
								break;
							case "DBTYPE":
								strDBType = Child.InnerText.Trim().ToUpper();
								break;
						}
					}
				}
				return true;
			}
			catch (Exception Ex)
			{
				logger.Error("Error reading properties file: " + strXMLFile + ", " + Ex.Message);
				return false;
			}
		}


		public void subCloseDBConnection(ref OdbcConnection connDB, ref ILog logger)
		{
			//This function safely closes the database connection
			try
			{
				logger.Debug("Closing database connection");
				if (Information.IsNothing(connDB) == false)
				{
					connDB.Close();
					connDB.Dispose();
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error closing database connection: " + Ex.Message);
			}
		}


		public string fcnGetHostMachineID(ref OdbcConnection connDB, string strHostName, ref ILog logger)
		{
			//This function looks in the database for the host ID for the host name passed in
			//it returns the HostGUID for the host with the name ignoring any HostGuid with that name
			//it if it doesn't find it, it adds it to the and still returns the hostGUID and ignores any HostGUID with that name
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();
			string strHostID;

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			strHostID = "";
			int iPos = Strings.InStr(strHostName,"/",CompareMethod.Binary);
			string strTmpHost;
			if (iPos > 0)
			{
				strTmpHost = Strings.Left(strHostName, iPos - 1);
			}
			else
			{
				strTmpHost = strHostName;
			}

			connection = fcnOpenDBConnection(ref logger);
			
			//Query table to see if the host name is there
			dataAdapter.SelectCommand = new OdbcCommand("Select fenteno_host_GUID,fenteno_host_Name from fenteno_Host where fenteno_host_Name=?");
			dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_Name", strTmpHost);
			dataAdapter.SelectCommand.Connection = connection;
			objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
			objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
			dataAdapter.Fill(dataTable);
			//Check the return, and if the host is not there, then add it.
			if (dataTable.Rows.Count == 0)
			{
				//Add the host without the IP Address to the database
				logger.Debug("Adding host name to database");
				try
				{
					dataAdapter.InsertCommand = new OdbcCommand("Insert into fenteno_Host (fenteno_host_Name) Values (?)");
					dataAdapter.InsertCommand.Parameters.AddWithValue("@fenteno_host_Name", strTmpHost);
					dataAdapter.InsertCommand.Connection = connection;
					dataAdapter.InsertCommand.ExecuteNonQuery();
					strHostID = "Created";
				}
				catch (Exception Ex)
				{
					logger.Error("Error setting machine ID in database: " + Ex.Message);
					strHostID = "Failed";
				}
			}
			else
			{
				strHostID = Conversions.ToString(dataTable.Rows[0]["fenteno_host_GUID"]);
				subCloseDBConnection(ref connection, ref logger);
				return strHostID;
			}
			subCloseDBConnection(ref connection, ref logger);
			return strHostID;
		}


		public void subUpdateHostInformation(ref OdbcConnection connDB, structHostInfo structHost, ref ILog logger)
		{
			//This function updates the host information in the database. It first
			//confirms that doesn't exist, which case it inserts the new information.
			//if found, it queries for the hostID and then writes the new information 
			//out to the database for that host. If the host record wasn't in the table
			//it then creates it also.
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			structHost.structAlias = structHost.structAlias.Split('/').ElementAt(0);	//the name is kept without a slash suffix, as fcnGetHostMachineID keeps it
			logger.Debug("Host Information: Name:" + structHost.structAlias + ", IPv4:" + structHost.structIPAddress + ", IPv6:" + structHost.structIPv6Address);

			connection = fcnOpenDBConnection(ref logger);
			
			//Query table to see if the host name is there
			if (structHost.structIPv6Address == "")
			{
				dataAdapter.SelectCommand = new OdbcCommand("Select fenteno_host_GUID,fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address from fenteno_Host where fenteno_host_Name=? or fenteno_host_IPAddress=?");
				dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_Name", structHost.structAlias);
				dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_IPAddress", structHost.structIPAddress == "" ? (object)DBNull.Value : structHost.structIPAddress);	//a blank address matches no host
				dataAdapter.SelectCommand.Connection = connection;
			}
			else
			{
				dataAdapter.SelectCommand = new OdbcCommand("Select fenteno_host_GUID,fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address from fenteno_Host where fenteno_host_Name=? or fenteno_host_IPAddress=? or fenteno_host_IPv6Address=?");
				dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_Name", structHost.structAlias);
				dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_IPAddress", structHost.structIPAddress == "" ? (object)DBNull.Value : structHost.structIPAddress);
				dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_host_IPv6Address", structHost.structIPv6Address);
				dataAdapter.SelectCommand.Connection = connection;
			}

			objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
			objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
			//Check the return, and if the host is not there, then add it.
			try
			{
				dataAdapter.Fill(dataTable);
				if (dataTable.Rows.Count == 0)
				{   //No host in DB, so add the host with the IP Address to the database
					dataAdapter.InsertCommand = new OdbcCommand("Insert into fenteno_Host (fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address) Values (?,?,?)");
					dataAdapter.InsertCommand.Parameters.AddWithValue("@fenteno_host_Name", structHost.structAlias);
					dataAdapter.InsertCommand.Parameters.AddWithValue("@fenteno_host_IPAddress", structHost.structIPAddress);
					dataAdapter.InsertCommand.Parameters.AddWithValue("@fenteno_host_IPv6Address", structHost.structIPv6Address);
					dataAdapter.InsertCommand.Connection = connection;
					dataAdapter.InsertCommand.ExecuteNonQuery();
				}
				else
				{  //Update the host IP Addresses
					dataAdapter.UpdateCommand = new OdbcCommand("Update fenteno_Host set fenteno_host_Name=?, fenteno_host_IPAddress=?, fenteno_host_IPv6Address=? where fenteno_host_GUID=?");
					dataAdapter.UpdateCommand.Parameters.AddWithValue("@fenteno_host_Name", structHost.structAlias);
					dataAdapter.UpdateCommand.Parameters.AddWithValue("@fenteno_host_IPAddress", structHost.structIPAddress);
					dataAdapter.UpdateCommand.Parameters.AddWithValue("@fenteno_host_IPv6Address", structHost.structIPv6Address);
					dataAdapter.UpdateCommand.Parameters.AddWithValue("@fenteno_host_GUID", dataTable.Rows[0]["fenteno_host_GUID"].ToString());
					dataAdapter.UpdateCommand.Connection = connection;
					dataAdapter.UpdateCommand.ExecuteNonQuery();
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error updating Host information in database: " + Ex.Message);
			}
			
			//dispose:
			dataTable.Dispose();
			dataTable = null;
			dataAdapter.Dispose();
			dataAdapter = null;
			objCommandBuilder.Dispose();
			objCommandBuilder = null;

			subCloseDBConnection(ref connection, ref logger);
		}
 				

		public string fcnCheckForAgentRecord(ref OdbcConnection connDB, string strAgentName, string strServerName, ref ILog logger)
		{
			//This function looks in the database for the collector record of the server and collector name passed in
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataRow objRow;
			DataTable dataTable = new DataTable();

			//USING GLOBALS Right now
			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			//Query table to see if the collector is there
			dataAdapter = new OdbcDataAdapter("Select fenteno_agent_GUID,fenteno_agent_Name,fenteno_agent_Server,fenteno_agent_Type,fenteno_agent_Server_Agent from fenteno_agent where fenteno_agent_Server_Agent=?", connection);
			dataAdapter.SelectCommand.Parameters.AddWithValue("@fenteno_agent_Server_Agent", strServerName + "_" + strAgentName);
			objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
			objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
			dataAdapter.Fill(dataTable);
			//Check the return, and if the collector is not there, then add it.
			if (dataTable.Rows.Count == 0)
			{
				objRow = dataTable.NewRow();
				objRow["fenteno_agent_Name"] = strAgentName;
				objRow["fenteno_agent_Server"] = strServerName;
				objRow["fenteno_agent_Type"] = "Windows Service";
				objRow["fenteno_agent_Server_Agent"] = strServerName + "_" + strAgentName;
				dataTable.Rows.Add(objRow);
				try
				{
					dataAdapter.Update(dataTable);
				}
				catch (Exception Ex)
				{
					logger.Error("Error setting machine ID in database", Ex);
					return "Failed";
				}
				logger.Debug("Created the collector in the table");
					
				return "Created";
			}
			else
			{
				return Conversions.ToString(dataTable.Rows[0]["fenteno_agent_GUID"]);
			}
		}

		public OdbcDataAdapter fcnPullNotifyDataFromDB(string strQueryString, OdbcConnection connection)
		{
			//This function returns the dataAdapter of the upcoming expiring certificates
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			dataAdapter = new OdbcDataAdapter(strQueryString, connection);
			dataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey;
			dataAdapter.UpdateCommand = new OdbcCommand("UPDATE certificate_view SET cview_NotifyDate= ? Where cview_GUID= ?");
			dataAdapter.UpdateCommand.Parameters.Add("@cview_NotifyDate", OdbcType.DateTime, 8, "cview_NotifyDate");
			dataAdapter.UpdateCommand.Parameters.Add("@cview_GUID", OdbcType.Double, 8, "cview_GUID");
			dataAdapter.UpdateCommand.Connection = connection;
			return dataAdapter;
		}

		public DataTable fcnPullDataFromDB(ref OdbcConnection connDB, string strQueryString, ref ILog logger)
		{
			//Takes our standard connection and returns a data table based upon a query
			//created by the SQL server
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			try
			{
				dataAdapter = new OdbcDataAdapter(strQueryString, connection);
				dataAdapter.Fill(dataTable);
				logger.Debug("Successfully loaded the records");
				return dataTable;
			}
			catch (Exception Ex)
			{
				logger.Error("Query table failed: " + strQueryString, Ex);
				return null;
			}
		}

		public DataTable fcnPullPageFromDB(ref OdbcConnection connDB_old, string strSelectString, string strQueryInString, string strOrderString, ref ILog logger, int iStart = 0, int iMaxRecords = 0)
		{
			//Takes our standard connection and returns a data table based upon a query
			//created by the SQL server
			string strQueryOut = strSelectString + strQueryInString + strOrderString;	//all records unless paged below
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			try
			{
				if (iMaxRecords > 0)
				{
						switch (strDBType)
						{
							case "ORACLE":
							strQueryOut = "SELECT * FROM (SELECT t.*, ROWNUM AS rn FROM (" + strSelectString + strQueryInString + strOrderString + ") t ) WHERE rn   >" + iStart + " AND rownum <= " + iMaxRecords;
							break;
						case "MYSQL":
							strQueryOut = strSelectString + strQueryInString + strOrderString + " LIMIT " + iStart + "," + iMaxRecords;
							break;
						case "MICROSOFT SQL SERVER":
							strQueryOut = "SELECT TOP " + iMaxRecords + " * From (" + strSelectString + ", ROW_NUMBER() OVER (" + strOrderString + ") AS rn " + strQueryInString + ") As aTable WHERE rn > " + iStart;
							break;
					}
				}	
				try
				{
					dataAdapter = new OdbcDataAdapter(strQueryOut, connection);
				}
				catch (Exception Ex)
				{
					logger.Error("Error adding new record to table: ", Ex);
					return null;
				}
				try
				{
					dataAdapter.Fill(dataTable);
					logger.Debug("Successfully loaded the records");
					return dataTable;
				}
				catch (Exception Ex)
				{
					logger.Error("Error filling table with results: ", Ex);
					return null;
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Query table failed: " + strQueryOut, Ex);
				return null;
			}
			finally
			{
				subCloseDBConnection(ref connection, ref logger);
			}
		}

		public bool fcnDeleteFromDB(ref OdbcConnection connDB_old, string strSQLDelete, ref ILog logger)
		{
			//This function deletes records from any of the tables using the query string passed in
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			try
			{
				dataAdapter = new OdbcDataAdapter(strSQLDelete, connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
				dataAdapter.Fill(dataTable);
				dataAdapter.Update(dataTable);
				//dispose:
				dataTable.Dispose();
				dataTable = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				objCommandBuilder.Dispose();
				objCommandBuilder = null;
				connection.Close();
				connection = null;
				
				return true;
			}
			catch (Exception Ex)
			{
				logger.Error("Error deleting records: " + Ex.Message);
				return false;
			}
		}
  

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)] 
		public void subRecursiveDir(Microsoft.VisualBasic.Collection colFiles, string strFolder, string strFileSpec, bool bIncludeSubfolders)
		{
			//This function uses recursion and Microsoft vb 6 style coding to cycle through the directories
			//and handle cert file types. The function adds all found key stores to a collection
			Microsoft.VisualBasic.Collection colFolders = new Microsoft.VisualBasic.Collection();
			string sFile;
			strFolder = fcnTrailingSlash(strFolder);
			sFile = Microsoft.VisualBasic.FileSystem.Dir(strFolder + strFileSpec,FileAttribute.Normal);

			while (String.CompareOrdinal(sFile,"") != 0)
			{
				colFiles.Add(strFolder + sFile);
				sFile = Microsoft.VisualBasic.FileSystem.Dir();
			}

			if (bIncludeSubfolders)
			{
				sFile = Microsoft.VisualBasic.FileSystem.Dir(strFolder, FileAttribute.Directory);
				while (String.CompareOrdinal(sFile,"") != 0)
				{
					//avoid . and ..
					if ((String.CompareOrdinal(sFile, ".") != 0) & (String.CompareOrdinal(sFile, "..") != 0) && ((Microsoft.VisualBasic.FileSystem.GetAttr(strFolder + sFile) & FileAttribute.Directory) != 0))
					{
						colFolders.Add(sFile);
					}
					sFile = Microsoft.VisualBasic.FileSystem.Dir();
				}

				//enumerate through colFolders
				foreach (object vFolder in colFolders)
				{
					subRecursiveDir(colFiles, strFolder + Conversions.ToString(vFolder), strFileSpec, true);
				}
			}
		}


		public string fcnTrailingSlash(string strFolder)
		{
			//This function returns a folder with a traling "\" added at the end

			if (Strings.Len(strFolder) > 0)
			{
				if (String.CompareOrdinal(Strings.Right(strFolder, 1),"\\") == 0)
				{
					return strFolder;
				}
				else
				{
					return strFolder + "\\";
				}
			}
			else
			{
				return strFolder;
			}
		}


		public bool fcnIsValidEmail(string strIn)
		{
			//This function risk checks an email address passed in to ensure it's a valid email address
			invalid = false;
			if (String.IsNullOrEmpty(strIn))
				return false;

			// Use IdnMapping class to convert Unicode domain names.
			strIn = Regex.Replace(strIn, @"(@)(.+)$", this.fcnDomainMapper);

			if (invalid)
				return false;

			// Return true if strIn is in valid e-mail format.
			return Regex.IsMatch(strIn,@"^(?(\"")(\""[^\""]+?\""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9]{2,17}))$",RegexOptions.IgnoreCase);
		}

		public string fcnDomainMapper(Match match)
		{
			//Converts an email domain to look for unicode characters
			// IdnMapping class with default property values.
			IdnMapping objIDN = new IdnMapping();

			string strDomainName = match.Groups[2].Value;
			try
			{
				strDomainName = objIDN.GetAscii(strDomainName);
			}
			catch (ArgumentException err)
			{
				invalid = true;
			}
			return match.Groups[1].Value + strDomainName;
		}


		public string fcnSendEmailNotification(ref OdbcConnection connDB, string strExpiringCertificates, string strToAddress, ref ILog logger)
		{
			//This function sends an email notification to the designated email address
			DataTable dataTable;
			MailMessage objMsg = new MailMessage();
			SmtpClient objClient = new SmtpClient();
			string strBody = "";
			string strResults;

			dataTable = fcnPullDataFromDB(ref connDB, "Select fenteno_notify_GUID,fenteno_notify_Body,fenteno_notify_From,fenteno_notify_Subject,fenteno_notify_Server,fenteno_notify_Port,fenteno_notify_UseSSL,fenteno_notify_AuthRequired,fenteno_notify_AuthUser,fenteno_notify_AuthPassword,fenteno_notify_Timeout from fenteno_notification", ref logger);
			strResults = (dataTable == null) ? "Failed" : "Success";
			if (dataTable != null && dataTable.Rows.Count > 0)
			{                                
				strBody = "<body>" + dataTable.Rows[0]["fenteno_notify_Body"] + "</body>"; //support HTML
				strBody = strBody.Replace("\r\n", "<br>"); 
				string strNewBody = strBody.Replace("<expiring certificates>", strExpiringCertificates);
				//Setup from, to, subject and body in the instantiated object

				//Create from email address and subject
				objMsg.From = new MailAddress(Conversions.ToString(dataTable.Rows[0]["fenteno_notify_From"]));
				//Create to email address
				objMsg.To.Add(strToAddress.Trim());
				//Create subject
				objMsg.Subject = Conversions.ToString(dataTable.Rows[0]["fenteno_notify_Subject"]);
				//Create body
				objMsg.IsBodyHtml = true;
				objMsg.Body = strNewBody;
				objMsg.BodyEncoding = Encoding.UTF8; //the framework encodes the body in lines short enough for mail

				//Setup server, port overriding defaults
				objClient.Host = dataTable.Rows[0]["fenteno_notify_Server"].ToString().Trim();
				objClient.Port = Conversions.ToInteger(dataTable.Rows[0]["fenteno_notify_Port"]);
				if (Operators.ConditionalCompareObjectEqual(dataTable.Rows[0]["fenteno_notify_UseSSL"], 1, false))
				{
					objClient.EnableSsl = true;
				}
				else
				{
					objClient.EnableSsl = false;
				}

				//setup credentials if needed
				if (Operators.ConditionalCompareObjectEqual(dataTable.Rows[0]["fenteno_notify_AuthRequired"], 1, false))
				{
					string strPwd = fcnDecrypt(dataTable.Rows[0]["fenteno_notify_AuthPassword"].ToString(), ref logger);
					objClient.Credentials = new System.Net.NetworkCredential(dataTable.Rows[0]["fenteno_notify_AuthUser"].ToString(), strPwd);
				}
				objClient.Timeout = Conversions.ToInteger(dataTable.Rows[0]["fenteno_notify_Timeout"]) * 1000; //stored in seconds

				try
				{
					objClient.Send(objMsg);
					strResults = "Success";
				}
				catch (SmtpException Ex)
				{
					logger.Error("Error notifying '" + strToAddress + "'", Ex);
					strLogResults = strLogResults + "Error notifying '" + strToAddress + "' Error: " + Ex.Message + "\r\n";
					strResults = "Failed";
				}
				catch (Exception Ex)
				{
					logger.Error("Error notifying '" + strToAddress + "'", Ex);
					strLogResults = strLogResults + "Error notifying '" + strToAddress + "' Error: " + Ex.Message + "\r\n";
					strResults = "Failed";
				}
			}
			objMsg.Dispose();
			objClient.Dispose();
			return strResults;
		}


		public Int64 fcnCheckForExpiringCertificates(ref OdbcConnection connDB_old, ref ILog logger)
		{
			//This function checks for certificates whose date falls between the upcoming and now's dates and hasn't been notified and emails the owners of that list
			//with updatedates for that list of certificates
			OdbcDataAdapter dataAdapter;
			bool newCert;
			OdbcConnection connection;
			DataTable dataTable;
			DataTable dataTable2 = new DataTable();
			DataTable notifyTable = new DataTable();
			int iFrequency = 1;
			string strExpiryDate = "";
			string strNotifyDate = "";
			string strMailBody = "";
			Int64 Count = 0;

			connection = new OdbcConnection(strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";");

			logger.Debug("Beginning processing expiring certificate notifications");

			//notification: Get # days between notifications and get the date range
			try
			{
				//Get notification infomation
				notifyTable = fcnPullDataFromDB(ref connection, "Select fenteno_notify_GUID,fenteno_notify_Frequency, fenteno_notify_Start from fenteno_notification", ref logger);
				//frequency receive
				if (notifyTable.Rows.Count > 0)
				{    //Note, that "notice" dates and delay dates are now in reverse: A Notice and Delay of 30 days will look for expiring certs NOW+30 days
					iFrequency = Convert.ToInt32(notifyTable.Rows[0]["fenteno_notify_Frequency"]);
					int iStart = Convert.ToInt32(notifyTable.Rows[0]["fenteno_notify_Start"]);
					strExpiryDate = Strings.Format(DateAndTime.DateAdd(DateInterval.Day, iStart, DateAndTime.Now), "yyyy-MM-dd");
				}
				strNotifyDate = Strings.Format(DateAndTime.DateAdd(DateInterval.Day, -1 * iFrequency, DateAndTime.Now), "yyyy-MM-dd");
			}
			catch (Exception Ex)
			{
				logger.Error("Unable to set notification dates:" + Ex.Message);
			}

			try
			{
				logger.Debug("Getting list of certificates for notification");
				logger.Debug("Expiry Date:" + strExpiryDate + "; Notify Before Date:" + strNotifyDate);

				switch (strDBType)
				{
					case "ORACLE":
						dataAdapter = fcnPullNotifyDataFromDB("Select cview_GUID,cview_hostname,cview_certpath,cview_issuer,cview_issuedby,cview_owner,cview_owneremail,cview_subject,cview_algorithm,cview_issuedto,cview_ignored,cview_version,cview_StartDate,cview_EndDate,cview_NotifyDate,cview_hash from certificate_view where cview_ignored=0 and cview_owner is not null and cview_EndDate < to_date('" + strExpiryDate + "','yyyy-MM-dd') and (cview_NotifyDate < to_date('" + strNotifyDate + "','yyyy-MM-dd') or cview_NotifyDate is null)", connection);
						break;
					default:
					dataAdapter = fcnPullNotifyDataFromDB("Select cview_GUID,cview_hostname,cview_certpath,cview_issuer,cview_issuedby,cview_owner,cview_owneremail,cview_subject,cview_algorithm,cview_issuedto,cview_ignored,cview_version,cview_StartDate,cview_EndDate,cview_NotifyDate,cview_hash from certificate_view where cview_ignored=0 and cview_owner is not null and cview_EndDate < '" + strExpiryDate + "' and (cview_NotifyDate <'" + strNotifyDate + "' or cview_NotifyDate is null)", connection);
						break;
				}
				dataAdapter.Fill(dataTable2);
				if (dataTable2.Rows.Count > 0)
				{
					logger.Debug("Number of certificates returned:" + Conversions.ToString(dataTable2.Rows.Count) + ", Getting distinct list of certificate owners requiring notification");
					switch (strDBType)
					{
						case "ORACLE":
							dataTable = fcnPullDataFromDB(ref connection, "Select DISTINCT cview_owneremail from certificate_view where cview_ignored=0 and cview_owner is not null and cview_EndDate < to_date('" + strExpiryDate + "','yyyy-MM-dd') and (cview_NotifyDate < to_date('" + strNotifyDate + "','yyyy-MM-dd') or cview_NotifyDate is null)", ref logger);
							break;
						default:  //MySQL
							dataTable = fcnPullDataFromDB(ref connection, "Select DISTINCT cview_owneremail from certificate_view where cview_ignored=0 and cview_owner is not null and cview_EndDate < '" + strExpiryDate + "' and (cview_NotifyDate <'" + strNotifyDate + "' or cview_NotifyDate is null)", ref logger);
							break;
					}
					logger.Debug("Distinct owners returned:" + Conversions.ToString(dataTable.Rows.Count));
					foreach (DataRow reader in dataTable.Rows)
					{
						newCert = false;
						if (reader["cview_owneremail"].ToString() != null)
						{
							string strOwnerFilter = "cview_owneremail='" + reader["cview_owneremail"].ToString().Replace("'", "''") + "'";
							strMailBody = "<table border=2><tr><th>Host</th><th>Path</th><th>Subject</th><th>Expiration Date</th></tr>";
							foreach (DataRow readData in dataTable2.Select(strOwnerFilter))
							{
								strMailBody = strMailBody + "<tr><td>" + readData["cview_hostname"] + "</td><td>" + readData["cview_certpath"] + "</td><td>" + readData["cview_subject"] + "</td><td>" + readData["cview_EndDate"] + "</td></tr>";
								newCert = true;
							}
							strMailBody = strMailBody + "</table>";

							if (newCert)
							{
								//send an email with current uncommitted changes to the expiring certificates
								string strResult = fcnSendEmailNotification(ref connection, strMailBody, reader["cview_owneremail"].ToString(), ref logger);
								if (strResult == "Success")
								{
									Count = Count + 1;
									foreach (DataRow readData in dataTable2.Select(strOwnerFilter))
									{   //Tag all notified records with a current notify date
										readData["cview_NotifyDate"] = DateAndTime.Now;
									}
								}

							}
						}
					}
					logger.Debug("Done generating emails for list of owners");
					dataTable.Dispose();
					dataTable = null;
					dataAdapter.Update(dataTable2);
				}
				dataTable2.Dispose();
				dataTable2 = null;
				dataAdapter.Dispose();
			}
			catch (Exception Ex)
			{
				logger.Error("Error:", Ex);
			}
			return Count;
		}


		public string fcnEncrypt(string strTextToEncrypt, ref ILog logger)
		{
			//This function encrypts a string using TripleDES - the key and a salt are hardcoded
			try
			{
				TripleDESCryptoServiceProvider TDESProvider = new TripleDESCryptoServiceProvider();
				byte[] encodedBytes = UTF8Encoding.UTF8.GetBytes(strTextToEncrypt);

				MemoryStream memStream = new MemoryStream();
				CryptoStream cryptStream = new CryptoStream(memStream, TDESProvider.CreateEncryptor(bKey, IV), CryptoStreamMode.Write);
				cryptStream.Write(encodedBytes, 0, encodedBytes.Length);
				cryptStream.FlushFinalBlock();

				return Convert.ToBase64String(memStream.ToArray());
			}
			catch (Exception Ex)
			{
				logger.Error("Encryption error", Ex);
				return null;
			}
		}

		public string fcnDecrypt(string strTextToDecrypt, ref ILog logger)
		{
			//This function decrypts a string passed using TripleDES - the key and a Salt are hardcoded
			try
			{
				TripleDESCryptoServiceProvider TDESProvider = new TripleDESCryptoServiceProvider();
				byte[] DecodeBytes = Convert.FromBase64String(strTextToDecrypt);

				MemoryStream memStream = new MemoryStream();
				CryptoStream cryptStream = new CryptoStream(memStream, TDESProvider.CreateDecryptor(bKey, IV), CryptoStreamMode.Write);
				cryptStream.Write(DecodeBytes, 0, DecodeBytes.Length);
				cryptStream.FlushFinalBlock();

				return Encoding.UTF8.GetString(memStream.ToArray());
			}
			catch (Exception Ex)
			{
				logger.Error("Decryption error: " + Ex.Message);
				return strTextToDecrypt;
			}
		}

		public string fcnReadCertMgmtRegistrationInformation(ref OdbcConnection connDB, ref ILog logger)
		{
			//This function reads the encrypted registration information from the Notification table and returns it.
			DataTable myTable = null;
			string strResult = null;

			try
			{
				myTable = fcnPullDataFromDB(ref connDB, "Select fenteno_notify_Key from fenteno_notification", ref logger);
				if (Information.IsNothing(myTable) == false)
				{
					if (myTable.Rows.Count > 0)       //for registration information/key
					{
						strResult = myTable.Rows[0]["fenteno_notify_Key"].ToString();
					}
					else
					{
						strResult = null;
					}
				}
				else
				{
					strResult = null;
				}
				return strResult;
			}
			catch (Exception Ex)
			{
				logger.Error("Error reading registration information: " + Ex.Message);	//REGISTRATION
				return "Failed";
			}
			finally
			{
				if (myTable != null)
				{
					myTable.Dispose();
				}
				myTable = null;
			}
		}


		public void subWriteCertMgmtRegistrationInformation(ref OdbcConnection connDB_old, string strRegInfo, ref ILog logger)
		{
			//This function writes the registration information out to the Notification table
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataRow objRow;
			DataTable dataTable = new DataTable();
			string strMessage = "";

			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			try
			{
				dataAdapter = new OdbcDataAdapter("Select fenteno_notify_GUID,fenteno_notify_Key from fenteno_notification", connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				dataAdapter.Fill(dataTable);

				//Add new record to record set if needed first time update is going to happen
				if (dataTable.Rows.Count == 0)
				{
					objRow = dataTable.NewRow();
				}
				else
				{
					objRow = dataTable.Rows[0];
				}
				//Filling the fields
				objRow["fenteno_notify_Key"] = fcnEncrypt(strRegInfo, ref logger);

				if (dataTable.Rows.Count == 0)
				{
					dataTable.Rows.Add(objRow);
				}
				try
				{
					dataAdapter.Update(dataTable);
				}
				catch (Exception Ex)
				{
					logger.Error("Error updating registration information in database: " + Ex.Message);
				}
				//dispose:
				dataTable.Dispose();
				dataTable = null;
				objRow = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				objCommandBuilder.Dispose();
				objCommandBuilder = null;
				return;
			}
			catch (Exception Ex)
			{
				logger.Error("Error writing registration information: " + Ex.Message);
				return;
			}
			finally
			{
			}
		}

		public string fcnReadAgentName(string strXMLFile, ref ILog logger)
		{
			//This function loads and reads the configuration variables from a file
			XmlDocument myDoc = new XmlDocument();
			myDoc.XmlResolver = null;

			try
			{
				myDoc.Load(strXMLFile);
				XmlNodeList ParentNodes = myDoc.SelectNodes("SolroVik/CollectorInfo");
				if (ParentNodes.Count > 0)
				{
					//old format
					foreach (XmlNode Node in ParentNodes)
					{
						foreach (XmlNode Child in Node)
						{
							switch (Strings.UCase(Child.LocalName))
							{
								case ("COLLECTORNAME"):
									strAgentName = Child.InnerText.Trim();
									break;
							}
						}
					}
				}
				else
				{
					//new format
					ParentNodes = myDoc.SelectNodes("SolroVik/AgentInfo");
					if (ParentNodes.Count > 0)
					{
						foreach (XmlNode Node in ParentNodes)
						{
							foreach (XmlNode Child in Node)
							{
								switch (Strings.UCase(Child.LocalName))
								{
									case ("AGENTNAME"):
										strAgentName = Child.InnerText.Trim();
										break;
								}
							}
						}
					}
				}
			}
			catch (Exception Ex)
			{
				logger.Error("Error reading properties file: " + strXMLFile, Ex);
			}
			return strAgentName;
		}

		public bool fcnDeleteCertificates(ref OdbcConnection connDB_old, string strDeleteSQL, ref ILog logger)
		{
			//This function deletes records from the database tables based upon the query passed in			
			OdbcCommandBuilder objCommandBuilder;
			OdbcConnection connection;
			OdbcDataAdapter dataAdapter = new OdbcDataAdapter();
			DataTable dataTable = new DataTable();

			string myConnectionString = strConnection + ";Uid=" + strUserID + ";Pwd=" + strPassword + ";";
			connection = new OdbcConnection(myConnectionString); //instantiate the connection to one for the caller passed into the function 

			try
			{
				dataAdapter = new OdbcDataAdapter(strDeleteSQL, connection);
				objCommandBuilder = new OdbcCommandBuilder(dataAdapter);
				objCommandBuilder.ConflictOption = ConflictOption.OverwriteChanges;
				dataAdapter.Fill(dataTable);
				dataAdapter.Update(dataTable);
				//dispose:
				dataTable.Dispose();
				dataTable = null;
				dataAdapter.Dispose();
				dataAdapter = null;
				return true;
			}
			catch (Exception Ex)
			{
				logger.Error("Error deleting certificates: ", Ex);
				return false;
			}
		}
	}
}
