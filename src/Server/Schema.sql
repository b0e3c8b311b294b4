-- Tables of LanlenixMessenger.mdf that the server's and the manager's SQL use; the server creates
-- TB_Notice, TB_Note and TB_Convert itself. build.sh lays the database from this script.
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
GO
CREATE TABLE [dbo].[TB_PrivateGroup](
	[GroupID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[GroupName] [nvarchar](100) NOT NULL
)
GO
CREATE TABLE [dbo].[TB_PrivateUser](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[GroupID] [int] NOT NULL,
	[FriendID] [varchar](20) NOT NULL
)
GO
CREATE TABLE [dbo].[TB_Dialog](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[Title] [nvarchar](100) NOT NULL,
	[Data] [text] NOT NULL,
	[DialogDate] [varchar](14) NOT NULL
)
GO
CREATE TABLE [dbo].[FileA](
	[F1] [int] NOT NULL PRIMARY KEY,
	[F2] [nvarchar](260) NOT NULL,
	[F3] [varchar](20) NOT NULL,
	[F4] [bigint] NOT NULL,
	[F5] [varchar](14) NOT NULL
)
GO
CREATE TABLE [dbo].[TB_CompanyGroup](
	[GroupID] [varchar](20) NOT NULL,
	[GroupName] [nvarchar](100) NOT NULL,
	[ParentGroupID] [varchar](20) NOT NULL,
	[GroupOrder] [int] NOT NULL
)
GO
CREATE TABLE [dbo].[TB_SendMemoBox](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[MemoID] [varchar](50) NOT NULL,
	[SenderID] [varchar](20) NOT NULL,
	[MemoTitle] [nvarchar](200) NULL,
	[MemoData] [text] NULL,
	[FontInfo] [nvarchar](200) NULL,
	[DestinationID] [text] NULL,
	[FileName] [nvarchar](2000) NULL,
	[MemoDate] [varchar](14) NOT NULL,
	[L5] [varchar](50) NULL
)
GO
CREATE TABLE [dbo].[TB_SendDetailMemoBox](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[MemoID] [varchar](50) NOT NULL,
	[DestinationID] [varchar](20) NOT NULL,
	[ReadFlag] [char](1) NOT NULL,
	[MemoDate] [varchar](14) NOT NULL
)
GO
CREATE TABLE [dbo].[TB_GetMemoBox](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[MemoID] [varchar](50) NOT NULL,
	[DestinationID] [varchar](20) NOT NULL,
	[SenderID] [varchar](20) NOT NULL,
	[MemoTitle] [nvarchar](200) NULL,
	[MemoData] [text] NULL,
	[FontInfo] [nvarchar](200) NULL,
	[FileName] [nvarchar](2000) NULL,
	[ReadFlag] [char](1) NOT NULL,
	[MemoDate] [varchar](14) NOT NULL,
	[L5] [nvarchar](50) NULL
)
GO
CREATE TABLE [dbo].[FileC](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[F2] [varchar](50) NOT NULL,
	[F3] [varchar](20) NOT NULL,
	[F4] [nvarchar](200) NULL,
	[F22] [text] NULL,
	[F6] [nvarchar](200) NULL,
	[F23] [text] NULL,
	[F8] [nvarchar](2000) NULL,
	[F25] [varchar](50) NULL,
	[F24] [varchar](14) NOT NULL
)
GO
CREATE TABLE [dbo].[TB_PLAN](
	[ID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserID] [varchar](20) NOT NULL,
	[Data3] [text] NULL,
	[Data4] [nvarchar](2000) NULL
)
GO
CREATE TABLE [dbo].[TB_Log](
	[xDate] [varchar](14) NOT NULL
)
GO
