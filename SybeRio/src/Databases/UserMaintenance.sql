-- UserMaintenance: the users who may log in (UserMaintenance, LoginForm, UserMaintenanceForm through
-- UserMaintenanceDataSet's UsersTableAdapter). Template: UserMaintenance_Master.sdf, copied to UserMaintenance beside
-- SybeRio.dll; UserMaintenance copies it to the application data folder as UserMaintenance.sdf on first use. It holds
-- no user: the first login creates the administrator. UserPassword holds the password as LoginForm encrypts it.
-- Text compares without regard to case, as in SQL Server Compact.
CREATE TABLE [Users] (
    [UserID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [UserName] nvarchar(50) COLLATE NOCASE NOT NULL,
    [UserPassword] nvarchar(255),
    [UserPermissionLevel] int NOT NULL
);
