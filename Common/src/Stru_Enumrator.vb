Public Enum Enu_Noe_Ver
    کلاینت = 0
    سرور1 = 1
    سرور2 = 2
    ناشناخته = 3
End Enum

''' <summary>
''' Byte-backed with explicit values. An unset field holds 0, the first member.
''' </summary>
Public Enum Enu_Goshehaye_Safhe As Byte
    چاپ_نشود = 0
    بالا_راست = 1
    بالا_وسط = 2
    بالا_چپ = 3
    پايين_راست = 4
    پايين_وسط = 5
    پايين_چپ = 6
    ' Names GALVANIX's Frm_Print uses: the number is the member's value.
    Goshehaye_Safhe_0 = چاپ_نشود
    Goshehaye_Safhe_5 = پايين_وسط
End Enum

Public Enum Enu_Type_HF_Print As Byte
    چاپ_نشود = 0
    تمامي_صفحات = 1
    صفحه_اول = 2
    صفحه_آخر = 3
    _None = چاپ_نشود
End Enum
