-- Scanner's database: users, the one settings row, and the archived files.
CREATE TABLE [Tb_Users] (
    [Id] int IDENTITY(1,1) NOT NULL,
    [UsrName] nvarchar(100),
    [AllowAdd] bit,
    [AlowUpdate] bit,
    [EditImages] bit,
    [allowdelete] bit,
    [User_Id] nvarchar(50),
    [User_Pwd] nvarchar(50)
);

CREATE TABLE [Tb_Setting] (
    [Adim_Password] nvarchar(50),
    [users_add_Groups] int,
    [ImageStamp] int,
    [imageStamp_Path] nvarchar(500),
    [imageStamp_PX] int,
    [imageStamp_PY] int,
    [watermark] int,
    [watermarktext] nvarchar(500),
    [watermark_PX] int,
    [watermark_PY] int,
    [imageStamp_Width] int,
    [imageStamp_hight] int
);

INSERT INTO [Tb_Setting] ([Adim_Password], [users_add_Groups], [ImageStamp], [imageStamp_Path], [imageStamp_PX], [imageStamp_PY],
    [watermark], [watermarktext], [watermark_PX], [watermark_PY], [imageStamp_Width], [imageStamp_hight])
VALUES ('', 0, 0, '', 0, 0, 0, '', 0, 0, 0, 0);

CREATE TABLE [Tb_Files] (
    [autoId] int IDENTITY(1,1) NOT NULL,
    [doc_Id] int,
    [exctenseions] nvarchar(50),
    [files2] image,
    [Files] image,
    [FileName] nvarchar(500),
    [FileNameUnique] nvarchar(500),
    [Descriptions] nvarchar(4000),
    [Date_Add] datetime,
    [Add_user] nvarchar(100),
    [Update_User] nvarchar(4000),
    [Update_date] datetime,
    [tbl_kind] nvarchar(100),
    [tbl_kind2] nvarchar(100),
    [lvl] nvarchar(100),
    [edara] nvarchar(100),
    [kesm] nvarchar(100),
    [folder1] nvarchar(500),
    [folder2] nvarchar(500),
    [folder3] nvarchar(500),
    [inout] nvarchar(100),
    [id_ky] nvarchar(100),
    [atten] bit,
    [atten_dys] int,
    [emplo_id] int,
    [project] nvarchar(500),
    [box] nvarchar(100),
    [foldr] nvarchar(100),
    [mlf] nvarchar(100),
    [ketab_nom] nvarchar(100),
    [mawdoo] nvarchar(4000),
    [kind] nvarchar(100),
    [hala] nvarchar(100),
    [memo] ntext
);
