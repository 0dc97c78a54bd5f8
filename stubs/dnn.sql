-- Stand-in for DNN's own Users table and GetUserByUsername procedure, with the columns that the
-- module's calls need. stubs/db.sh loads it before the module's install script.
CREATE TABLE {databaseOwner}{objectQualifier}Users (
  UserID INT AUTO_INCREMENT, PortalID INT, Username TEXT, Email TEXT,
  PRIMARY KEY (UserID)
);

CREATE PROCEDURE {databaseOwner}{objectQualifier}GetUserByUsername(p_PortalID INT, p_Username TEXT)
SELECT * FROM {databaseOwner}{objectQualifier}Users WHERE PortalID = p_PortalID AND Username = p_Username;
