''' <summary>
''' Declares enums and value structures that have no behavior: a four-value code, two collation
''' choices, a five-value code, a large per-user record and the settings for drawing one table cell.
''' Callers store or compare their numeric values, so renumbering members changes the meaning of any
''' saved value.
''' </summary>
Public Enum Noe_Sal_Mali
    ايجاد = 0
    تعويض = 1
    حذف = 2
    انتقال = 3
End Enum

''' <summary>
''' Member names are SQL Server collation names; ToString on a member yields that exact text, e.g.
''' value 1 gives Arabic_CI_AI_KS_WS.
''' </summary>
Public Enum Noe_COLLATE_DB
    Arabic_CS_AS_KS_WS = 0
    Arabic_CI_AI_KS_WS = 1
End Enum

''' <summary>
''' Numbering starts at 1 and later members count up, so the last member is 5; the default 0 of a
''' field of this type names no member.
''' </summary>
Public Enum _ENU_NOE_PRGO
    نسخه_ساده_تک_کاربره = 1
    نسخه_متوسط_تک_کاربره
    نسخه_کامل_تک_کاربره
    نسخه_کامل_شبکه
    نوع_ناشناخته
End Enum

''' <summary>
''' STRU_USER_SERVER محل ذخيره سازي اطلاعات کاربر از سرور است
''' </summary>
Public Structure STRU_USER_SERVER
    ''' <summary>
    ''' Structure, so assigning it copies every field; the strings start as Nothing and the numbers
    ''' as 0.
    ''' </summary>
    Dim Server As String
    Dim DataBase As String
    Dim User_Server As String
    Dim Pass_Server As String
    Dim RemoteServer As String

    Dim User_Code As String
    Dim User_Name_App As String
    Dim User_Id_App As String
    Dim Pass_App As String
    Dim Sal_Mali_App As String
    Dim address As String
    Dim UserPicture As String
    Dim User_Code_Shenasaee As String
    Dim USER_ID As String
    Dim User_IDShakhs As String
    Dim User_IdVahed As String
    Dim User_CodeVahed As String
    Dim User_NameVahed As String
    Dim Mahal_Nasb_App As String
    Dim Date_App As String

    Dim UserNamayeshPic As String
    Dim UserNamayeshMizKar As String
    Dim UserNamayeshMenu As Boolean
    Dim UserChangeTem As Boolean

    Dim Copy_Right_App As String

    Dim Date_Tahiye_Gozaresh_App As String
    Dim l_under1 As String
    Dim l_under2 As String
    Dim l_under3 As String
    Dim l_under4 As String

    Dim Mojavez_Forms As String
    Dim Mojavez_Edit As String
    Dim Code_k_sandogh As String
    Dim Code_m_Sandogh As String

    Dim Code_t_Sandogh As String
    Dim Name_t_Sandogh As String

    Dim Code_Sandogh As String
    Dim Name_Sandogh As String

    Dim Arm_Path As String

    Dim Ted_Run_Gozareshat As Integer
    Dim UserTem As Integer
    Dim Skin As String

    Dim RESTORE_Should_Exit_Program As Boolean
    Dim REG_MAIN_KEY As String
    Dim REG_Date_Restore As String
    Dim REG_Time_Restore As String
    Dim REG_Path_Restore As String
    Dim REG_DataBase_Name As String
    Dim REG_New_Install As String
    Dim SAK_Path As String
    Dim SAK_DBNAME As String

    Dim UserR_TbRamz As String
    Dim UserR_FieldNameKarbar As String
    Dim UserR_FieldRamz As String
    Dim UserR_ShartUpdate As String


    Dim Color_Report_Title As Double
    Dim Color_Report_Summery As Double
    Dim Color_Page_Header As Double
    Dim Color_Page_Footer As Double
    Dim Color_Panel_User As Double
    Dim Color_Group_Header As Double
    Dim Color_Group_Footer As Double
    Dim Color_Header As Double
    Dim Color_Footer As Double
    Dim Color_Column_Header As Double
    Dim Color_Column_Footer As Double
    Dim Color_Data As Double

    Dim Emal_Date As Integer
    Dim Z_BackColor As Integer
    Dim Z_ForeColor As Integer
    Dim Z_SizeFont As Integer
    Dim Z_Interval As Integer
    Dim Z_Gam As Integer
    Dim Z_Active As Integer

    ''' <summary>
    ''' Typed Object, so these can hold any value, including DBNull.Value; readers must check before
    ''' converting.
    ''' </summary>
    Dim USER_IdSandogh As Object
    Dim USER_NameSandogh As Object

    Dim USER_IdShift As Object
    Dim USER_NameShift As Object

    Dim Mojavez_Program As String
    Dim Mojavez_Gozareshat As String

End Structure

''' <summary>
''' Center is an alias for CentreAlign, so both are 2; formatting 2 may show either name, and 0
''' names no member.
''' </summary>
Public Enum CellTextHorizontalAlignment
    LeftAlign = 1
    CentreAlign = 2
    RightAlign = 3
    Center = CentreAlign
End Enum

''' <summary>
''' Middle is an alias of MiddleAlign, value 2.
''' </summary>
Public Enum CellTextVerticalAlignment
    TopAlign = 1
    MiddleAlign = 2
    BottomAlign = 3
    Middle = MiddleAlign
End Enum

''' <summary>
''' Fnt and BColor are objects, so a copied setting shares them, and disposing one affects every
''' copy.
''' </summary>
Public Structure Sttr_Cell_Setting
    Dim Txt As String
    Dim Fnt As System.Drawing.Font
    Dim Rect As Rectangle
    Dim HAlign As CellTextHorizontalAlignment
    Dim VAlign As CellTextVerticalAlignment
    Dim BColor As Brush
    Dim Draw_Rect As Boolean
    Dim Fill_Rect As Boolean
End Structure
