''' <summary>
''' Declares plain enums for codes, settings keys, hash method choice and similar selections;
''' callers use their numeric values.
''' </summary>
Public Enum Noe_Drive
    ورژن_ويندوز = 0
    سريال_درايو = 1
End Enum

Public Enum Noe_Found
    پيدا_شد = 1
    پيدا_نشد = 2
End Enum

''' <summary>
''' Server is 0 and each later member adds 1 regardless of blank lines, so Key1 is 21, Serial1 is 31
''' and NameLogFile is 45; [Date] is bracketed because Date is a keyword.
''' </summary>
Public Enum Noe_Key_INI
    Server = 0
    DataBase
    Active_Sal
    Drive

    Path_INI_File

    HDD
    VOL
    Ver
    Ver_Windows
    Ver_Software

    Noe
    Count
    Counter
    Counterd
    Lock

    Date_Sabt
    Time_Sabt
    Chek_Sum

    Serial
    Key
    Name_Noe

    Key1
    Key2
    Key3
    Key4
    Key5
    Key6
    Key7
    Key8
    Key9
    Key10

    Serial1
    Serial2
    Serial3
    Serial4
    Serial5
    Serial6
    Serial7
    Serial8
    Serial9
    Serial10

    [Date]
    PathDataFile
    PathLogFile
    NameDataFile
    NameLogFile
End Enum

Public Enum Noe_HashMethod
    MD5
    SHA1
    SHA384
End Enum

Public Enum Noe_Part_INI
    DataBase = 0
    Sal_Mali
    Lock
    Info
End Enum

Public Enum Noe_ChekSum
    خواندن = 0
    نوشتن
    هيچكدام
End Enum

''' <summary>
''' Values run 0 to 4, then the last jumps to 100.
''' </summary>
Public Enum Noe_Mojavez
    ذخيره = 0
    ويرايش
    حذف
    نمايش
    چاپ
    فرم = 100
End Enum

Public Enum Noe_SavePicture
    None
    Path
    Picture
    ' The picture is kept as its path string.
    Savepicture_String = Path
End Enum
