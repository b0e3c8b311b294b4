-- Tables of LanlenixMessenger.mdf that the server's Class_Process adds to those the code already names
-- (TB_CompanyGroup, TB_SendMemoBox, TB_SendDetailMemoBox, TB_GetMemoBox, FileC, TB_PLAN, TB_Log, TB_Notice, TB_Note).
CREATE TABLE [dbo].[TB_User](
	[UserID] [varchar](20) NOT NULL PRIMARY KEY,
	[Password] [varchar](100) NOT NULL,
	[UserName] [nvarchar](50) NOT NULL,
	[NickName] [nvarchar](100) NULL,
	[State] [varchar](2) NULL,
	[LoginFlag] [char](1) NULL,
	[LinkData] [text] NULL,
	[ProfileImage] [nvarchar](260) NULL
)
CREATE TABLE [dbo].[TB_PrivateGroup](
	[GroupID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[GroupName] [nvarchar](100) NOT NULL
)
CREATE TABLE [dbo].[TB_PrivateUser](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[GroupID] [int] NOT NULL,
	[FriendID] [varchar](20) NOT NULL
)
CREATE TABLE [dbo].[TB_Dialog](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[Title] [nvarchar](100) NOT NULL,
	[Data] [text] NOT NULL,
	[DialogDate] [varchar](14) NOT NULL
)
CREATE TABLE [dbo].[FileA](
	[F1] [int] NOT NULL PRIMARY KEY,
	[F2] [nvarchar](260) NOT NULL,
	[F3] [varchar](20) NOT NULL,
	[F4] [bigint] NOT NULL,
	[F5] [varchar](14) NOT NULL
)
