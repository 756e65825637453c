-- MariaDB schema of the certificate-management database (fenteno_certmgmt); setup.sh loads it.
-- The UI's smnswr_owner/host/agent/certificates/ignorecertificates/certificatestemp are these fenteno_ tables;
-- smnswr_scanlist and smnswr_keystorepwds stand under that prefix only. Flags are TINYINT: the code compares them with 1 / "1".
-- Server setting needed: lower_case_table_names=1 (the code mixes fenteno_Owner / fenteno_owner, fenteno_Scheduler / fenteno_scheduler).
CREATE TABLE fenteno_owner (fenteno_owner_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_owner_Name VARCHAR(255) NOT NULL UNIQUE,
  fenteno_owner_FirstName VARCHAR(255), fenteno_owner_LastName VARCHAR(255), fenteno_owner_Email VARCHAR(255), fenteno_owner_Phone VARCHAR(64));
CREATE TABLE fenteno_host (fenteno_host_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_host_Name VARCHAR(255) NOT NULL,
  fenteno_host_IPAddress VARCHAR(64), fenteno_host_IPv6Address VARCHAR(64), fenteno_host_OwnerID INT NULL, KEY (fenteno_host_Name));
CREATE TABLE fenteno_agent (fenteno_agent_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_agent_Name VARCHAR(255) NOT NULL,
  fenteno_agent_Server VARCHAR(255) NOT NULL, fenteno_agent_Type VARCHAR(64) NOT NULL, fenteno_agent_Server_Agent VARCHAR(512) NOT NULL UNIQUE);
CREATE TABLE fenteno_certificates (fenteno_certs_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_certs_OwnerID INT NOT NULL DEFAULT 0,
  fenteno_certs_HostID INT NOT NULL, fenteno_certs_Alias VARCHAR(255), fenteno_certs_AssociatedApps VARCHAR(1024), fenteno_certs_Path VARCHAR(1024),
  fenteno_certs_Issuer VARCHAR(1024), fenteno_certs_IssuedBy VARCHAR(255), fenteno_certs_Subject VARCHAR(1024), fenteno_certs_Algorithm VARCHAR(64),
  fenteno_certs_IssuedTo VARCHAR(255), fenteno_certs_SerialNumber VARCHAR(128), fenteno_certs_Version INT, fenteno_certs_NotBeforeDate DATE,
  fenteno_certs_NotAfterDate DATE, fenteno_certs_Ignore TINYINT NOT NULL DEFAULT 0, fenteno_certs_Hash VARCHAR(64) NOT NULL,
  fenteno_certs_LastNotifyDate DATETIME, fenteno_certs_LastScanDate DATETIME, KEY (fenteno_certs_Hash), KEY (fenteno_certs_HostID));
CREATE TABLE fenteno_certificatestemp (fenteno_temp_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_temp_HostID INT NOT NULL,
  fenteno_temp_OwnerID INT NOT NULL DEFAULT 0, fenteno_temp_Alias VARCHAR(255), fenteno_temp_Path VARCHAR(1024), fenteno_temp_Issuer VARCHAR(1024),
  fenteno_temp_Subject VARCHAR(1024), fenteno_temp_Algorithm VARCHAR(64), fenteno_temp_SerialNumber VARCHAR(128), fenteno_temp_Version INT,
  fenteno_temp_NotBeforeDate DATE, fenteno_temp_NotAfterDate DATE, fenteno_temp_Processed TINYINT NOT NULL DEFAULT 0,
  fenteno_temp_Status VARCHAR(32), fenteno_temp_LastScanDate DATETIME);
CREATE TABLE fenteno_ignorecertificates (fenteno_ignore_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_ignore_Hash VARCHAR(64) NOT NULL,
  fenteno_ignore_Issuer VARCHAR(1024), fenteno_ignore_IssuedBy VARCHAR(255), fenteno_ignore_Subject VARCHAR(1024), fenteno_ignore_IssuedTo VARCHAR(255),
  fenteno_ignore_Algorithm VARCHAR(64), fenteno_ignore_SerialNumber VARCHAR(128), fenteno_ignore_Version INT,
  fenteno_ignore_NotBeforeDate DATE, fenteno_ignore_NotAfterDate DATE, KEY (fenteno_ignore_Hash));
CREATE TABLE fenteno_scheduler (fenteno_schd_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_schd_Service VARCHAR(8) NOT NULL,
  fenteno_schd_NextRun DATETIME, fenteno_schd_RunNow TINYINT NOT NULL DEFAULT 0, fenteno_schd_Frequency INT NOT NULL DEFAULT 1,
  fenteno_schd_Enabled TINYINT NOT NULL DEFAULT 0);
CREATE TABLE fenteno_notification (fenteno_notify_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_notify_Server VARCHAR(255),
  fenteno_notify_Port INT, fenteno_notify_Timeout INT, fenteno_notify_From VARCHAR(255), fenteno_notify_Subject VARCHAR(255), fenteno_notify_Body TEXT,
  fenteno_notify_UseSSL TINYINT NOT NULL DEFAULT 0, fenteno_notify_AuthRequired TINYINT NOT NULL DEFAULT 0, fenteno_notify_AuthUser VARCHAR(255),
  fenteno_notify_AuthPassword VARCHAR(512), fenteno_notify_Frequency INT, fenteno_notify_Start INT, fenteno_notify_Key VARCHAR(512));
CREATE TABLE fenteno_log (fenteno_log_GUID INT AUTO_INCREMENT PRIMARY KEY, fenteno_log_Process VARCHAR(255), fenteno_log_StartTime DATETIME,
  fenteno_log_EndTime DATETIME, fenteno_log_Status VARCHAR(32), fenteno_log_Results TEXT);
CREATE TABLE smnswr_scanlist (smnswr_scan_GUID INT AUTO_INCREMENT PRIMARY KEY, smnswr_scan_Name VARCHAR(255) NOT NULL,
  smnswr_scan_IPAddress VARCHAR(1024), smnswr_scan_Path VARCHAR(1024), smnswr_scan_Port VARCHAR(255), smnswr_scan_Type VARCHAR(64),
  smnswr_scan_Enabled TINYINT NOT NULL DEFAULT 0, smnswr_scan_TrustedRootCA_JKS TINYINT NOT NULL DEFAULT 0,
  smnswr_scan_TrustedPubs_P12 TINYINT NOT NULL DEFAULT 0, smnswr_scan_IntermediateCA_KDB TINYINT NOT NULL DEFAULT 0,
  smnswr_scan_ThirdPartyCA_Cert TINYINT NOT NULL DEFAULT 0, smnswr_scan_PersonalCerts TINYINT NOT NULL DEFAULT 0,
  smnswr_scan_SingleCerts VARCHAR(2048), smnswr_scan_NextRun DATETIME, smnswr_scan_RunNow TINYINT NOT NULL DEFAULT 0,
  smnswr_scan_Frequency INT NOT NULL DEFAULT 1, smnswr_scan_OwnerID INT NULL, smnswr_scan_AgentID INT NULL);
CREATE TABLE smnswr_keystorepwds (smnswr_pwds_GUID INT AUTO_INCREMENT PRIMARY KEY, smnswr_pwds_Passwords VARCHAR(512));
CREATE VIEW certificate_view AS SELECT c.fenteno_certs_GUID cview_GUID, h.fenteno_host_Name cview_hostname, c.fenteno_certs_Path cview_certpath,
  c.fenteno_certs_Alias cview_alias, c.fenteno_certs_Issuer cview_issuer, c.fenteno_certs_IssuedBy cview_issuedby, o.fenteno_owner_Name cview_owner,
  o.fenteno_owner_Email cview_owneremail, c.fenteno_certs_Subject cview_subject, c.fenteno_certs_Algorithm cview_algorithm,
  c.fenteno_certs_IssuedTo cview_issuedto, c.fenteno_certs_Ignore cview_ignored, c.fenteno_certs_Version cview_version,
  c.fenteno_certs_NotBeforeDate cview_StartDate, c.fenteno_certs_NotAfterDate cview_EndDate, c.fenteno_certs_LastNotifyDate cview_NotifyDate,
  c.fenteno_certs_LastScanDate cview_LastScanDate, c.fenteno_certs_Hash cview_hash
  FROM fenteno_certificates c LEFT JOIN fenteno_host h ON h.fenteno_host_GUID = c.fenteno_certs_HostID
  LEFT JOIN fenteno_owner o ON o.fenteno_owner_GUID = c.fenteno_certs_OwnerID;
CREATE VIEW tempcertificates_view AS SELECT t.fenteno_temp_GUID cview_GUID, h.fenteno_host_Name cview_hostname, t.fenteno_temp_Path cview_certpath,
  t.fenteno_temp_Alias cview_alias, o.fenteno_owner_Name cview_owner, t.fenteno_temp_Issuer cview_issuer, t.fenteno_temp_Subject cview_subject,
  t.fenteno_temp_Algorithm cview_algorithm, t.fenteno_temp_NotBeforeDate cview_StartDate, t.fenteno_temp_NotAfterDate cview_EndDate,
  t.fenteno_temp_LastScanDate cview_LastScanDate
  FROM fenteno_certificatestemp t LEFT JOIN fenteno_host h ON h.fenteno_host_GUID = t.fenteno_temp_HostID
  LEFT JOIN fenteno_owner o ON o.fenteno_owner_GUID = t.fenteno_temp_OwnerID;
CREATE VIEW agentscanlist_view AS SELECT s.smnswr_scan_GUID agview_GUID, s.smnswr_scan_Name agview_scanname, a.fenteno_agent_Server_Agent agview_agentname,
  s.smnswr_scan_Enabled agview_enabled, s.smnswr_scan_NextRun agview_NextRun, s.smnswr_scan_RunNow agview_RunNow, s.smnswr_scan_Frequency agview_Frequency,
  s.smnswr_scan_OwnerID agview_OwnerID, s.smnswr_scan_Type agview_type, s.smnswr_scan_IPAddress agview_IPAddress, s.smnswr_scan_Port agview_port,
  s.smnswr_scan_Path agview_path, s.smnswr_scan_SingleCerts agview_SingleCerts, s.smnswr_scan_TrustedRootCA_JKS agview_TrustedRootCA_JKS,
  s.smnswr_scan_TrustedPubs_P12 agview_TrustedPublishers_P12, s.smnswr_scan_IntermediateCA_KDB agview_IntermediateCA_KDB,
  s.smnswr_scan_ThirdPartyCA_Cert agview_ThirdPartyCA_Cert, s.smnswr_scan_PersonalCerts agview_Personal_Cert
  FROM smnswr_scanlist s LEFT JOIN fenteno_agent a ON a.fenteno_agent_GUID = s.smnswr_scan_AgentID;
