Imports System.Windows.Forms

#Region "Enumeration"


Public Enum Noe_Image
    User = 0
    Blue = 1
    Red = 2
    Green = 3
    DarkOrange = 4
    Gray = 5
End Enum
Public Enum Noe_Icon_24
    None = 0
    _Plus = 1
    _Native = 2
    Save = 3
    Save_2 = 4
    Delete = 5
    Delete_2 = 6
    Delete_3 = 7
    Close = 8
    Close_2 = 9
    Edit = 10
    Edit_2 = 11
    Print = 12
    Print_2 = 13
    Chek = 14
    Chek_2 = 15
    Refresh = 16
    User = 17
    User_2 = 18
    User_3 = 19
    Zoon_In = 20
    Zoom_Out = 21
    Alert = 22
    Alert_2 = 23
    BackWard = 24
    Forward = 25
    Find = 26
    Web = 27
    Info = 28
    Info_2 = 29
    Config = 30
    Config_2 = 31
    Connect = 32
    DataBase = 33
    Down = 34
    Up = 35
    Help = 36
    Help_2 = 37
    Static_1 = 38
    Static_2 = 39
    Static_3 = 40
    [Exit] = 41
    Exit_2 = 42
    Sign = 43
    Exit_24 = 44
    Ok_24 = 45
    na = 46
    Icon_24 = 47
    dartmouth_university_003_Logo_24_24 = 48
    Misc_01__Logo_24_24 = 49
    Sign_Ok_24_24 = 50
End Enum
Public Enum Noe_Icon_32
    None = 0
    Chek = 1
    Add = 2
    Logoff = 3
    TurnOff = 4
    Gif = 5
    New_32 = 6
    na = 7
    dartmouth_university_003_Logo_32_32 = 8
End Enum
''' <summary>
''' None is 3 rather than 0, so an unset field of this type defaults to ChangeColor.
''' </summary>
Public Enum Noe_Animate
    ChangeColor = 0
    Animate = 1
    Animate_ChangeColor = 2
    None = 3
End Enum
''' <summary>
''' Like is a Visual Basic keyword, hence the leading underscores.
''' </summary>
Public Enum Noe_SearchMode
    _Like = 0
    _Left = 1
    _Right = 2
End Enum
''' <summary>
''' Numbering starts at 1, so a default-initialized value of 0 matches no named member.
''' </summary>
Public Enum Noe_Object
    RALDATECTextBoxColumn = 1
    RALDATECComboBoxColumn = 2
    RALDATECCheckBoxColumn = 3
End Enum

''' <summary>
''' Members up to _Number_Float take implicit values 0 to 14 in declaration order, so inserting or
''' reordering one renumbers every member after it. The members after it, used by Common, are numbered
''' from 15 (the numbers Common's comments give the noe* members are taken by _Currency .. _CodeMeli).
''' </summary>
Public Enum Get_Noe
    _None
    _String
    _Number
    _Currency
    _Date
    _Date_Year
    _Date_Time
    _Date_Time_Year
    _Time
    _Date_Miladi
    _Percent
    _Nomreh
    _CodePosti
    _CodeMeli
    _Number_Float
    Matn = 15
    Only_Adad = 16
    Bank_Card = 17
    PassWord = 18
    String_ALL = 19
    So = 20
    noeCallNo = 21
    noeCode_Modiriat_Aghsat_var = 22
    noeJari = 23
    noeTarikh_NoDot = 24
    noeMobile = 25
    noeModat = 26
    noeTracking_Code = 27
    noeNoEntekhab = 28
End Enum

#End Region
