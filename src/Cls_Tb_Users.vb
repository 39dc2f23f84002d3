''' <summary>
''' Holds one Tb_Users record in properties and writes users, their four permission flags and
''' passwords through SQL built by string concatenation with typed parameters. Each method clears
''' the parameters of the cmd it reaches through cls_general, sets CommandText, adds its own
''' parameters, and returns the Boolean from bool_excute called with transactional False. save
''' inserts a new row from the properties; update changes only the name, login id and password;
''' Update_users changes only the flags passed as arguments. Update_password writes either
''' Tb_Setting or Tb_Users, and Update_Tb_Setting writes only Tb_Setting.
''' </summary>
Public Class Cls_Tb_Users
    ''' <summary>
    ''' The outer class holds nothing but this nested class.
    ''' </summary>
    Class cls_Tb_Users
        Inherits cls_general
        Public Property VarStrTableName As String
        Public Property Id As Integer
        Public Property UsrName As String
        Public Property AllowAdd As Boolean
        Public Property AlowUpdate As Boolean
        Public Property EditImages As Boolean
        Public Property allowdelete As Boolean
        Public Property User_Id As String
        Public Property User_Pwd As String

        Public Sub New()
            ' save and update are the only methods that use this table name; Update_users and
            ' Update_password name [Tb_Users] directly.
            VarStrTableName = "Tb_Users"

        End Sub

        Public Function save() As Boolean
            ' cmd is reused by every call, so parameters left from an earlier command must be
            ' removed before this insert adds its seven.
            cmd.Parameters.Clear()
            Dim sqlstr As String = ""
            sqlstr = sqlstr & "Insert Into [" & VarStrTableName & "] ("
            sqlstr = sqlstr & "  "
            sqlstr = sqlstr & "  [UsrName]"
            sqlstr = sqlstr & " ,[AllowAdd]"
            sqlstr = sqlstr & " ,[AlowUpdate]"
            sqlstr = sqlstr & " ,[EditImages]"
            sqlstr = sqlstr & " ,[allowdelete]"
            sqlstr = sqlstr & " ,[User_Id]"
            ' Id is not inserted. This column list and the values list below must stay in the same
            ' order, because SQL Server pairs them by position.
            sqlstr = sqlstr & " ,[User_Pwd])"

            sqlstr = sqlstr & " values ("
            sqlstr = sqlstr & " "
            sqlstr = sqlstr & " @UsrName"
            sqlstr = sqlstr & ",@AllowAdd"
            sqlstr = sqlstr & ",@AlowUpdate"
            sqlstr = sqlstr & ",@EditImages"
            sqlstr = sqlstr & ",@allowdelete"
            sqlstr = sqlstr & ",@User_Id"
            sqlstr = sqlstr & ",@User_Pwd"
            sqlstr = sqlstr & "  )"
            cmd.CommandText = sqlstr

            cmd.Parameters.Add("@UsrName", SqlDbType.NVarChar).Value = UsrName
            cmd.Parameters.Add("@AllowAdd", SqlDbType.Bit).Value = AllowAdd
            cmd.Parameters.Add("@AlowUpdate", SqlDbType.Bit).Value = AlowUpdate
            cmd.Parameters.Add("@EditImages", SqlDbType.Bit).Value = EditImages
            cmd.Parameters.Add("@allowdelete", SqlDbType.Bit).Value = allowdelete
            cmd.Parameters.Add("@User_Id", SqlDbType.NVarChar).Value = User_Id
            cmd.Parameters.Add("@User_Pwd", SqlDbType.NVarChar).Value = User_Pwd


            save = cls_excute.bool_excute(cmd, False)
        End Function


        ''' <summary>
        ''' The Id argument shadows the Id property, so the row updated is the one passed in, not
        ''' the one loaded into the object. The permission properties are not part of this
        ''' statement.
        ''' </summary>
        Public Function update(ByVal Id As Int64) As Boolean
            cmd.Parameters.Clear()
            Dim sqlstr As String = ""
            sqlstr = sqlstr & "update [" & VarStrTableName & "]"
            sqlstr = sqlstr & " set "
            sqlstr = sqlstr & " "
            sqlstr = sqlstr & " UsrName=@UsrName"
            sqlstr = sqlstr & ",User_Id=@User_Id"
            sqlstr = sqlstr & ",User_Pwd=@User_Pwd"
            ' Id identifies the row; if no row matches, nothing changes and SQL Server raises no
            ' error.
            sqlstr = sqlstr & " where Id=@Id"
            cmd.CommandText = sqlstr

            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            cmd.Parameters.Add("@UsrName", SqlDbType.NVarChar).Value = UsrName
            cmd.Parameters.Add("@User_Id", SqlDbType.NVarChar).Value = User_Id
            cmd.Parameters.Add("@User_Pwd", SqlDbType.NVarChar).Value = User_Pwd


            update = cls_excute.bool_excute(cmd, False)
        End Function
        ''' <summary>
        ''' The arguments shadow the properties of the same names, so the flags come from the caller
        ''' and the object's properties are neither read nor changed.
        ''' </summary>
        Public Function Update_users(ID As Integer, AllowAdd As Boolean, AlowUpdate As Boolean, EditImages As Boolean, allowdelete As Boolean) As Boolean

            Dim strsql As String = ""
            strsql = strsql & " "
            strsql = strsql & "   UPDATE [Tb_Users] "
            strsql = strsql & "   SET "
            strsql = strsql & "  [AllowAdd] = @AllowAdd"
            strsql = strsql & " ,[AlowUpdate] = @AlowUpdate"
            strsql = strsql & " ,[EditImages] = @EditImages"
            strsql = strsql & " ,[allowdelete] =@allowdelete"
            strsql = strsql & "  WHERE ID=@id"

            cmd.Parameters.Clear()
            cmd.CommandText = strsql
            cmd.Parameters.Add("@AllowAdd", SqlDbType.Bit).Value = AllowAdd
            cmd.Parameters.Add("@AlowUpdate", SqlDbType.Bit).Value = AlowUpdate
            cmd.Parameters.Add("@EditImages", SqlDbType.Bit).Value = EditImages
            cmd.Parameters.Add("@allowdelete", SqlDbType.Bit).Value = allowdelete
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = ID
            Update_users = cls_excute.bool_excute(cmd, False)

        End Function
        ''' <summary>
        ''' A UserId of 0 is treated as the administrator and changes Adim_Password in Tb_Setting.
        ''' Any other value changes User_Pwd of the matching Tb_Users row.
        ''' </summary>
        Public Function Update_password(now_Password As String, UserId As Integer) As Boolean
            Dim strsql As String
            If UserId = 0 Then
                ' There is no WHERE clause, so every row of Tb_Setting receives the new password.
                strsql = "UPDATE [Tb_Setting]"
                strsql = strsql & "    SET "
                strsql = strsql & "      [Adim_Password] = @Adim_Password"
                cmd.Parameters.Clear()
                cmd.CommandText = strsql
                cmd.Parameters.Add("@Adim_Password", SqlDbType.NVarChar).Value = now_Password
            Else
                strsql = " UPDATE [Tb_Users]"
                strsql = strsql & "    SET [User_Pwd]=@user_pwd"
                strsql = strsql & "  WHERE Id=@id"
                cmd.Parameters.Clear()
                cmd.CommandText = strsql
                cmd.Parameters.Add("@user_pwd", SqlDbType.NVarChar).Value = now_Password
                cmd.Parameters.Add("@id", SqlDbType.Int).Value = UserId
            End If

            Update_password = cls_excute.bool_excute(cmd, False)
        End Function
        ''' <summary>
        ''' Saves the image stamp and watermark settings, with their positions and sizes given as
        ''' arguments, to Tb_Setting. It sits in this class but never touches Tb_Users.
        ''' </summary>
        Public Function Update_Tb_Setting(users_add_Groups As Integer, ImageStamp As Integer, imageStamp_Path As String,
                                          imageStamp_PX As Integer, imageStamp_PY As Integer,
                                          watermark As Integer, watermarktext As String,
                                          watermark_PX As Integer, watermark_PY As Integer, imageStamp_Width As Integer, imageStamp_hight As Integer) As Boolean

            cmd.Parameters.Clear()
            Dim sqlstr As String = ""
            ' There is no WHERE clause, so every row of Tb_Setting is updated with these values.
            sqlstr = sqlstr & "UPDATE [Tb_Setting]"
            sqlstr = sqlstr & "SET"
            sqlstr = sqlstr & "[users_add_Groups] = @users_add_Groups"
            sqlstr = sqlstr & ",[ImageStamp] =@ImageStamp"
            sqlstr = sqlstr & ",[imageStamp_Path] = @imageStamp_Path"
            sqlstr = sqlstr & ",[imageStamp_PX] = @imageStamp_PX"
            sqlstr = sqlstr & ",[imageStamp_PY] = @imageStamp_PY"
            sqlstr = sqlstr & ",[watermark] = @watermark"
            sqlstr = sqlstr & ",[watermarktext] =@watermarktext"
            sqlstr = sqlstr & ",[watermark_PX] =@watermark_PX"
            sqlstr = sqlstr & ",[watermark_PY] =@watermark_PY"
            sqlstr = sqlstr & ",[imageStamp_Width] =@imageStamp_Width"
            sqlstr = sqlstr & ",[imageStamp_hight] =@imageStamp_hight"

            ' Parameters may be added before CommandText is set. Nothing runs until bool_excute,
            ' so the order of these steps does not matter.
            cmd.Parameters.Add("@users_add_Groups", SqlDbType.Int).Value = users_add_Groups
            cmd.Parameters.Add("@ImageStamp", SqlDbType.Int).Value = ImageStamp
            cmd.Parameters.Add("@imageStamp_Path", SqlDbType.NVarChar).Value = imageStamp_Path
            cmd.Parameters.Add("@imageStamp_PX", SqlDbType.Int).Value = imageStamp_PX
            cmd.Parameters.Add("@imageStamp_PY", SqlDbType.Int).Value = imageStamp_PY
            cmd.Parameters.Add("@watermark", SqlDbType.Int).Value = watermark
            cmd.Parameters.Add("@watermarktext", SqlDbType.NVarChar).Value = watermarktext
            cmd.Parameters.Add("@watermark_PX", SqlDbType.Int).Value = watermark_PX
            cmd.Parameters.Add("@watermark_PY", SqlDbType.Int).Value = watermark_PY
            cmd.Parameters.Add("@imageStamp_Width", SqlDbType.Int).Value = imageStamp_Width
            cmd.Parameters.Add("@imageStamp_hight", SqlDbType.Int).Value = imageStamp_hight

            cmd.CommandText = sqlstr
            Update_Tb_Setting = cls_excute.bool_excute(cmd, False)


        End Function

    End Class
End Class
