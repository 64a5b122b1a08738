CREATE TABLE TB_Codeforweb (INO int PRIMARY KEY, CD_HTML ntext, HTML_MEMO ntext);
INSERT INTO TB_Codeforweb (INO, CD_HTML, HTML_MEMO) VALUES (1, '', ''), (5, '', ''), (10, '', ''), (15, '', ''), (16, '', ''), (17, '', ''), (18, '', ''), (19, '', '');
CREATE TABLE TB_NewsActivity (NID int PRIMARY KEY, CID int, SID int, LID int, Img ntext, NHeadLine ntext, NMin ntext, NFull ntext);
CREATE TABLE Member (Company_ID nvarchar(20) PRIMARY KEY, Company_TH nvarchar(255), Company_EN nvarchar(255), Aut_Name_TH nvarchar(255), Aut_Name_EN nvarchar(255), Aut_Position_TH nvarchar(255), Aut_Position_EN nvarchar(255), Business_Type int, Member_Type int, Status int, Capital money, Address1 nvarchar(500), Phone nvarchar(50), MobilePhone nvarchar(50), FAX nvarchar(50), MMail nvarchar(100), M_UserName nvarchar(50), M_Password nvarchar(50));
CREATE TABLE Type_of_Business (Business_type_id int PRIMARY KEY, Business_Desc nvarchar(255), Status int);
CREATE TABLE Type_Of_Member (Member_Type_ID int PRIMARY KEY, Member_Type_Desc nvarchar(255), Status int);
