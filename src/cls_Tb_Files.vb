''' <summary>
''' Stores documents in the Tb_Files table: it inserts rows with or without the file's bytes,
''' updates a row's name, description, level and folders with or without new bytes, and deletes rows
''' by autoId. Every method builds its SQL by concatenation, clears and refills the parameters of
''' cls_general.cmd, a single command reached through the type name, and returns the Boolean from
''' bool_excute called with transactional False. Because that command is shared, calls must not
''' overlap: one method's Clear would wipe parameters another has not yet run. The update methods
''' stamp the user from My.Settings.user_name and the time from Now.
''' </summary>
Public Class cls_Tb_Files
    Inherits cls_general
    Public Property VarStrTableName As String
    Public Sub New()
        VarStrTableName = "Tbl_docs"
    End Sub


    ''' <summary>
    ''' Inserts one Tb_Files row holding the file content and its filing details. The Add_user
    ''' column takes emplo_name_in, and Date_Add comes from the caller rather than the clock.
    ''' </summary>
    Public Function Insert_Files(ByVal tbl_kind As String, tbl_kind2 As String, doc_Id As Integer, exctenseions As String, ByVal Files As Byte(), FileName As String, ByVal FileNameUnique As String, ByVal Descriptions As String, ByVal lvl As String, ByVal edara As String, ByVal kesm As String, ByVal folder1 As String, folder2 As String, folder3 As String,
                                  ByVal inout As String, Date_Add As DateTime, emplo_name_in As String, id_ky As String, atten As Boolean, atten_dys As Integer,
                                  emplo_id As String, project As String, box As String, foldr As String, mlf As String, ketab_nom As String, mawdoo As String, kind As String, hala As String, memo As String) As Boolean

        Dim strsql As String = ""
        ' The column list and the VALUES list below are built in the same order and must stay
        ' aligned, because SQL Server pairs them by position, not by name.
        strsql = strsql & " "
        strsql = strsql & " INSERT INTO [Tb_Files]"
        strsql = strsql & " ([doc_Id],exctenseions"
        strsql = strsql & " ,[files2]"
        strsql = strsql & " ,[FileName]"
        strsql = strsql & " ,[FileNameUnique]"
        strsql = strsql & " ,[Descriptions]"
        strsql = strsql & " ,[Date_Add]"
        strsql = strsql & " ,[Add_user]"
        strsql = strsql & " ,[tbl_kind]"
        strsql = strsql & " ,[tbl_kind2]"
        strsql = strsql & " ,[lvl]"
        strsql = strsql & " ,[edara]"
        strsql = strsql & " ,[kesm]"
        strsql = strsql & " ,[folder1]"
        strsql = strsql & " ,[folder2]"
        strsql = strsql & " ,[folder3]"
        strsql = strsql & " ,[inout]"
        strsql = strsql & " ,[id_ky]"
        strsql = strsql & " ,[atten]"
        strsql = strsql & " ,[atten_dys]"
        strsql = strsql & " ,[emplo_id]"
        strsql = strsql & " ,[project]"
        strsql = strsql & " ,[box]"
        strsql = strsql & " ,[foldr]"
        strsql = strsql & " ,[mlf]"
        strsql = strsql & " ,[ketab_nom]"
        strsql = strsql & " ,[mawdoo]"
        strsql = strsql & " ,[kind]"
        strsql = strsql & " ,[hala]"
        strsql = strsql & " ,[memo]"
        strsql = strsql & "   )"
        strsql = strsql & "  VALUES "
        strsql = strsql & " (@doc_Id,@exctenseions "
        strsql = strsql & " ,@files2"
        strsql = strsql & " ,@FileName"
        strsql = strsql & " ,@FileNameUnique"
        strsql = strsql & " ,@Descriptions"
        strsql = strsql & " ,@Date_Add"
        strsql = strsql & " ,@Add_user"
        strsql = strsql & " ,@tbl_kind"
        strsql = strsql & " ,@tbl_kind2"
        strsql = strsql & " ,@lvl"
        strsql = strsql & " ,@edara"
        strsql = strsql & " ,@kesm"
        strsql = strsql & " ,@folder1"
        strsql = strsql & " ,@folder2"
        strsql = strsql & " ,@folder3"
        strsql = strsql & " ,@inout"
        strsql = strsql & " ,@id_ky"
        strsql = strsql & " ,@atten"
        strsql = strsql & " ,@atten_dys"
        strsql = strsql & " ,@emplo_id"
        strsql = strsql & " ,@project"
        strsql = strsql & " ,@box"
        strsql = strsql & " ,@foldr"
        strsql = strsql & " ,@mlf"
        strsql = strsql & " ,@ketab_nom"
        strsql = strsql & " ,@mawdoo"
        strsql = strsql & " ,@kind"
        strsql = strsql & " ,@hala"
        strsql = strsql & " ,@memo"
        strsql = strsql & " )"

        ' The shared command still carries the previous call's parameters, so they are cleared
        ' before this insert adds its thirty; a leftover parameter would otherwise be sent along
        ' with these.
        cls_general.cmd.Parameters.Clear()
        cls_general.cmd.CommandText = strsql
        cls_general.cmd.Parameters.Add("@doc_Id", SqlDbType.Int).Value = doc_Id
        cls_general.cmd.Parameters.Add("@exctenseions", SqlDbType.NVarChar).Value = exctenseions
        ' The byte array is sent whole as VarBinary with no size set, so SqlClient sizes the
        ' parameter from the array's length.
        cls_general.cmd.Parameters.Add("@files2", SqlDbType.VarBinary).Value = Files
        cls_general.cmd.Parameters.Add("@FileName", SqlDbType.NVarChar).Value = FileName
        cls_general.cmd.Parameters.Add("@FileNameUnique", SqlDbType.NVarChar).Value = FileNameUnique
        cls_general.cmd.Parameters.Add("@Descriptions", SqlDbType.NVarChar).Value = Descriptions
        ' Date_Add is stored as passed, so the caller decides the add time and which clock it
        ' comes from.
        cls_general.cmd.Parameters.Add("@Date_Add", SqlDbType.DateTime).Value = Date_Add
        ' The parameter is named after the Add_user column but carries emplo_name_in.
        cls_general.cmd.Parameters.Add("@Add_user", SqlDbType.NVarChar).Value = emplo_name_in
        cls_general.cmd.Parameters.Add("@tbl_kind", SqlDbType.NVarChar).Value = tbl_kind
        cls_general.cmd.Parameters.Add("@tbl_kind2", SqlDbType.NVarChar).Value = tbl_kind2
        ' lvl, edara, kesm and the folder fields are NVarChar with no size given, so SqlClient
        ' sizes each one from the length of its string.
        cls_general.cmd.Parameters.Add("@lvl", SqlDbType.NVarChar).Value = lvl
        cls_general.cmd.Parameters.Add("@edara", SqlDbType.NVarChar).Value = edara
        cls_general.cmd.Parameters.Add("@kesm", SqlDbType.NVarChar).Value = kesm
        cls_general.cmd.Parameters.Add("@folder1", SqlDbType.NVarChar).Value = folder1
        cls_general.cmd.Parameters.Add("@folder2", SqlDbType.NVarChar).Value = folder2
        cls_general.cmd.Parameters.Add("@folder3", SqlDbType.NVarChar).Value = folder3
        cls_general.cmd.Parameters.Add("@inout", SqlDbType.NVarChar).Value = inout
        cls_general.cmd.Parameters.Add("@id_ky", SqlDbType.NVarChar).Value = id_ky
        ' As a Bit, atten stores True as 1 and False as 0.
        cls_general.cmd.Parameters.Add("@atten", SqlDbType.Bit).Value = atten
        ' atten_dys is stored independently of the atten flag, so a day count is kept even when
        ' atten is False.
        cls_general.cmd.Parameters.Add("@atten_dys", SqlDbType.Int).Value = atten_dys
        ' emplo_id arrives as a String but is typed Int, so SqlClient converts it when the command
        ' runs; a value that is not a whole number makes execution fail.
        cls_general.cmd.Parameters.Add("@emplo_id", SqlDbType.Int).Value = emplo_id
        cls_general.cmd.Parameters.Add("@project", SqlDbType.NVarChar).Value = project
        cls_general.cmd.Parameters.Add("@box", SqlDbType.NVarChar).Value = box
        cls_general.cmd.Parameters.Add("@foldr", SqlDbType.NVarChar).Value = foldr
        cls_general.cmd.Parameters.Add("@mlf", SqlDbType.NVarChar).Value = mlf
        cls_general.cmd.Parameters.Add("@ketab_nom", SqlDbType.NVarChar).Value = ketab_nom
        cls_general.cmd.Parameters.Add("@mawdoo", SqlDbType.NVarChar).Value = mawdoo
        cls_general.cmd.Parameters.Add("@kind", SqlDbType.NVarChar).Value = kind
        cls_general.cmd.Parameters.Add("@hala", SqlDbType.NVarChar).Value = hala
        cls_general.cmd.Parameters.Add("@memo", SqlDbType.NVarChar).Value = memo

        Insert_Files = cls_excute.bool_excute(cls_general.cmd, False)
    End Function

    ''' <summary>
    ''' Performs the same insert as Insert_Files without the file content. files2 is neither listed
    ''' nor given a parameter, so it gets whatever the database gives an omitted column, and the
    ''' user name comes in directly as Add_user.
    ''' </summary>
    Public Function Insert_Files2(ByVal tbl_kind As String, tbl_kind2 As String, doc_Id As Integer, exctenseions As String, FileName As String, ByVal FileNameUnique As String, ByVal Descriptions As String, ByVal lvl As String, ByVal edara As String, ByVal kesm As String, ByVal folder1 As String, folder2 As String, folder3 As String,
                                  ByVal inout As String, Date_Add As DateTime, Add_user As String, id_ky As String, atten As Boolean, atten_dys As Integer,
                                  emplo_id As String, project As String, box As String, foldr As String, mlf As String, ketab_nom As String, mawdoo As String, kind As String, hala As String, memo As String) As Boolean

        Dim strsql As String = ""
        strsql = strsql & " "
        strsql = strsql & " INSERT INTO [Tb_Files]"
        ' Both lists here have twenty-nine entries and must stay in the same order.
        strsql = strsql & " ([doc_Id],exctenseions"
        strsql = strsql & " ,[FileName]"
        strsql = strsql & " ,[FileNameUnique]"
        strsql = strsql & " ,[Descriptions]"
        strsql = strsql & " ,[Date_Add]"
        strsql = strsql & " ,[Add_user]"
        strsql = strsql & " ,[tbl_kind]"
        strsql = strsql & " ,[tbl_kind2]"
        strsql = strsql & " ,[lvl]"
        strsql = strsql & " ,[edara]"
        strsql = strsql & " ,[kesm]"
        strsql = strsql & " ,[folder1]"
        strsql = strsql & " ,[folder2]"
        strsql = strsql & " ,[folder3]"
        strsql = strsql & " ,[inout]"
        strsql = strsql & " ,[id_ky]"
        strsql = strsql & " ,[atten]"
        strsql = strsql & " ,[atten_dys]"
        strsql = strsql & " ,[emplo_id]"
        strsql = strsql & " ,[project]"
        strsql = strsql & " ,[box]"
        strsql = strsql & " ,[foldr]"
        strsql = strsql & " ,[mlf]"
        strsql = strsql & " ,[ketab_nom]"
        strsql = strsql & " ,[mawdoo]"
        strsql = strsql & " ,[kind]"
        strsql = strsql & " ,[hala]"
        strsql = strsql & " ,[memo]"
        strsql = strsql & "   )"
        strsql = strsql & "  VALUES "
        strsql = strsql & " (@doc_Id,@exctenseions "
        strsql = strsql & " ,@FileName"
        strsql = strsql & " ,@FileNameUnique"
        strsql = strsql & " ,@Descriptions"
        strsql = strsql & " ,@Date_Add"
        strsql = strsql & " ,@Add_user"
        strsql = strsql & " ,@tbl_kind"
        strsql = strsql & " ,@tbl_kind2"
        strsql = strsql & " ,@lvl"
        strsql = strsql & " ,@edara"
        strsql = strsql & " ,@kesm"
        strsql = strsql & " ,@folder1"
        strsql = strsql & " ,@folder2"
        strsql = strsql & " ,@folder3"
        strsql = strsql & " ,@inout"
        strsql = strsql & " ,@id_ky"
        strsql = strsql & " ,@atten"
        strsql = strsql & " ,@atten_dys"
        strsql = strsql & " ,@emplo_id"
        strsql = strsql & " ,@project"
        strsql = strsql & " ,@box"
        strsql = strsql & " ,@foldr"
        strsql = strsql & " ,@mlf"
        strsql = strsql & " ,@ketab_nom"
        strsql = strsql & " ,@mawdoo"
        strsql = strsql & " ,@kind"
        strsql = strsql & " ,@hala"
        strsql = strsql & " ,@memo"
        strsql = strsql & " )"

        ' Clearing is needed here too, because the shared command may still hold an earlier call's
        ' parameters, such as @files2 from Insert_Files, which this statement does not use.
        cls_general.cmd.Parameters.Clear()
        cls_general.cmd.CommandText = strsql
        cls_general.cmd.Parameters.Add("@doc_Id", SqlDbType.Int).Value = doc_Id
        cls_general.cmd.Parameters.Add("@exctenseions", SqlDbType.NVarChar).Value = exctenseions
        cls_general.cmd.Parameters.Add("@FileName", SqlDbType.NVarChar).Value = FileName
        cls_general.cmd.Parameters.Add("@FileNameUnique", SqlDbType.NVarChar).Value = FileNameUnique
        cls_general.cmd.Parameters.Add("@Descriptions", SqlDbType.NVarChar).Value = Descriptions
        cls_general.cmd.Parameters.Add("@Date_Add", SqlDbType.DateTime).Value = Date_Add
        cls_general.cmd.Parameters.Add("@Add_user", SqlDbType.NVarChar).Value = Add_user
        cls_general.cmd.Parameters.Add("@tbl_kind", SqlDbType.NVarChar).Value = tbl_kind
        cls_general.cmd.Parameters.Add("@tbl_kind2", SqlDbType.NVarChar).Value = tbl_kind2
        cls_general.cmd.Parameters.Add("@lvl", SqlDbType.NVarChar).Value = lvl
        cls_general.cmd.Parameters.Add("@edara", SqlDbType.NVarChar).Value = edara
        cls_general.cmd.Parameters.Add("@kesm", SqlDbType.NVarChar).Value = kesm
        cls_general.cmd.Parameters.Add("@folder1", SqlDbType.NVarChar).Value = folder1
        cls_general.cmd.Parameters.Add("@folder2", SqlDbType.NVarChar).Value = folder2
        cls_general.cmd.Parameters.Add("@folder3", SqlDbType.NVarChar).Value = folder3
        cls_general.cmd.Parameters.Add("@inout", SqlDbType.NVarChar).Value = inout
        cls_general.cmd.Parameters.Add("@id_ky", SqlDbType.NVarChar).Value = id_ky
        cls_general.cmd.Parameters.Add("@atten", SqlDbType.Bit).Value = atten
        cls_general.cmd.Parameters.Add("@atten_dys", SqlDbType.Int).Value = atten_dys
        ' As in Insert_Files, the string emplo_id is converted to Int when the command runs.
        cls_general.cmd.Parameters.Add("@emplo_id", SqlDbType.Int).Value = emplo_id
        cls_general.cmd.Parameters.Add("@project", SqlDbType.NVarChar).Value = project
        cls_general.cmd.Parameters.Add("@box", SqlDbType.NVarChar).Value = box
        cls_general.cmd.Parameters.Add("@foldr", SqlDbType.NVarChar).Value = foldr
        cls_general.cmd.Parameters.Add("@mlf", SqlDbType.NVarChar).Value = mlf
        cls_general.cmd.Parameters.Add("@ketab_nom", SqlDbType.NVarChar).Value = ketab_nom
        cls_general.cmd.Parameters.Add("@mawdoo", SqlDbType.NVarChar).Value = mawdoo
        cls_general.cmd.Parameters.Add("@kind", SqlDbType.NVarChar).Value = kind
        cls_general.cmd.Parameters.Add("@hala", SqlDbType.NVarChar).Value = hala
        cls_general.cmd.Parameters.Add("@memo", SqlDbType.NVarChar).Value = memo

        Insert_Files2 = cls_excute.bool_excute(cls_general.cmd, False)
    End Function
    ''' <summary>
    ''' Replaces the content and the editable details of the row with the given autoId. doc_Id,
    ''' FileNameUnique, Date_Add, Add_user and the other filing fields set at insert are left as
    ''' they were.
    ''' </summary>
    Public Function UpdateFiles(exctenseions As String, ByVal Files As Byte(), ByVal FileName As String, ByVal Descriptions As String, ByVal lvl As String, ByVal folder1 As String, folder2 As String, folder3 As String, ByVal autoId As Integer) As Boolean
        Dim strsql As String = ""
        strsql = strsql & " "
        strsql = strsql & "  UPDATE [Tb_Files] "
        strsql = strsql & "  SET "
        strsql = strsql & "  [exctenseions]=@exctenseions"
        strsql = strsql & " ,[Files] = @Files"
        strsql = strsql & " ,[FileName] = @FileName"
        strsql = strsql & " ,[Descriptions] = @Descriptions"
        strsql = strsql & " ,[Update_User] = @Update_User"
        strsql = strsql & " ,[Update_date] = @Update_date"
        strsql = strsql & " ,[lvl] = @lvl"
        strsql = strsql & " ,[folder1] = @folder1"
        strsql = strsql & " ,[folder2] = @folder2"
        strsql = strsql & " ,[folder3] = @folder3"
        ' autoId picks one row; an autoId with no match updates nothing, and SQL Server raises no
        ' error for it.
        strsql = strsql & "   WHERE  autoId=@autoId"


        ' Clearing first keeps the parameters of whichever method last used the shared command out
        ' of this update.
        cls_general.cmd.Parameters.Clear()
        cls_general.cmd.CommandText = strsql
        cls_general.cmd.Parameters.Add("@exctenseions", SqlDbType.NVarChar).Value = exctenseions
        ' Image is SQL Server's older large-binary type; the parameter takes the byte array as it
        ' is.
        cls_general.cmd.Parameters.Add("@Files", SqlDbType.Image).Value = Files
        cls_general.cmd.Parameters.Add("@FileName", SqlDbType.NVarChar).Value = FileName
        cls_general.cmd.Parameters.Add("@Descriptions", SqlDbType.NVarChar).Value = Descriptions
        ' The editing user comes from the application's saved settings rather than from an
        ' argument, so it reflects whoever the settings name at run time.
        cls_general.cmd.Parameters.Add("@Update_User", SqlDbType.NVarChar).Value = My.Settings.user_name
        ' Now is the local time of the machine running the program, not the server's clock.
        cls_general.cmd.Parameters.Add("@Update_date", SqlDbType.DateTime).Value = Now
        cls_general.cmd.Parameters.Add("@lvl", SqlDbType.NVarChar).Value = lvl
        cls_general.cmd.Parameters.Add("@folder1", SqlDbType.NVarChar).Value = folder1
        cls_general.cmd.Parameters.Add("@folder2", SqlDbType.NVarChar).Value = folder2
        cls_general.cmd.Parameters.Add("@folder3", SqlDbType.NVarChar).Value = folder3
        ' @autoId is added last, but SqlClient matches parameters by name, so the order of the Add
        ' calls need not follow the statement.
        cls_general.cmd.Parameters.Add("@autoId", SqlDbType.Int).Value = autoId

        UpdateFiles = cls_excute.bool_excute(cls_general.cmd, False)
    End Function
    ''' <summary>
    ''' Works like UpdateFiles but leaves the stored content alone, for edits that change only the
    ''' details. It takes no byte array and sends ten parameters.
    ''' </summary>
    Public Function UpdateFiles2(exctenseions As String, ByVal FileName As String, ByVal Descriptions As String, ByVal lvl As String, ByVal folder1 As String, folder2 As String, folder3 As String, ByVal autoId As Integer) As Boolean
        Dim strsql As String = ""
        strsql = strsql & " "
        strsql = strsql & "  UPDATE [Tb_Files] "
        strsql = strsql & "  SET "
        strsql = strsql & "  [exctenseions]=@exctenseions"
        strsql = strsql & " ,[FileName] = @FileName"
        strsql = strsql & " ,[Descriptions] = @Descriptions"
        strsql = strsql & " ,[Update_User] = @Update_User"
        strsql = strsql & " ,[Update_date] = @Update_date"
        strsql = strsql & " ,[lvl] = @lvl"
        strsql = strsql & " ,[folder1] = @folder1"
        strsql = strsql & " ,[folder2] = @folder2"
        strsql = strsql & " ,[folder3] = @folder3"
        ' Without this WHERE clause every row would be changed, so autoId must identify the row
        ' being edited.
        strsql = strsql & "   WHERE  autoId=@autoId"


        ' Any @Files parameter left by UpdateFiles is removed here, because this statement has no
        ' content column.
        cls_general.cmd.Parameters.Clear()
        cls_general.cmd.CommandText = strsql
        cls_general.cmd.Parameters.Add("@exctenseions", SqlDbType.NVarChar).Value = exctenseions
        cls_general.cmd.Parameters.Add("@FileName", SqlDbType.NVarChar).Value = FileName
        cls_general.cmd.Parameters.Add("@Descriptions", SqlDbType.NVarChar).Value = Descriptions
        cls_general.cmd.Parameters.Add("@Update_User", SqlDbType.NVarChar).Value = My.Settings.user_name
        cls_general.cmd.Parameters.Add("@Update_date", SqlDbType.DateTime).Value = Now
        cls_general.cmd.Parameters.Add("@lvl", SqlDbType.NVarChar).Value = lvl
        cls_general.cmd.Parameters.Add("@folder1", SqlDbType.NVarChar).Value = folder1
        cls_general.cmd.Parameters.Add("@folder2", SqlDbType.NVarChar).Value = folder2
        cls_general.cmd.Parameters.Add("@folder3", SqlDbType.NVarChar).Value = folder3
        cls_general.cmd.Parameters.Add("@autoId", SqlDbType.Int).Value = autoId

        UpdateFiles2 = cls_excute.bool_excute(cls_general.cmd, False)
    End Function
    ''' <summary>
    ''' Removes the Tb_Files row with this autoId, content included. An autoId that matches no row
    ''' deletes nothing and raises no error.
    ''' </summary>
    Public Function Delete_files(ByVal autoId As Integer) As Boolean
        Dim strsql As String
        strsql = "delete from Tb_Files where autoId=@autoId"
        cls_general.cmd.Parameters.Clear()
        cls_general.cmd.CommandText = strsql
        ' Only @autoId is needed; the Clear above drops the larger parameter sets of the insert
        ' and update methods.
        cls_general.cmd.Parameters.Add("@autoId", SqlDbType.Int).Value = autoId
        Delete_files = cls_excute.bool_excute(cls_general.cmd, False)
    End Function

End Class
