-- Stand-in for the portal's own UserRoles table (DNN core), the part of its schema that the module's
-- SSRSUserItemPermissionsSelect joins; the DNN stand-in's RoleController.AddUserRole writes it.
CREATE TABLE IF NOT EXISTS {databaseOwner}{objectQualifier}UserRoles (
  UserRoleID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,
  RoleID INT NOT NULL
);
