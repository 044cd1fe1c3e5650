Imports Collections.Specialized
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Web.Mail
Imports System.Web
Imports System.Web.UI
Imports System.Net
Imports System.Web.HttpUtility
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

Imports ComponentFactory.Krypton.Toolkit

Partial Public Class CLS_Main

#Region "Random Color"
    Class ColorClass

        Private Shared m_Rnd As New System.Random
        Public Shared Function RandomQBColor() As Color
            ' The upper bound is exclusive, so Index runs from 0 to 15, the full range QBColor
            ' accepts.
            Dim Index As Integer = m_Rnd.Next(0, 16)
            ' QBColor gives a value below &H1000000, so subtracting &H1000000 wraps the top byte
            ' to FF and makes the colour opaque; for example, index 0 gives 0, which becomes
            ' -16777216, that is 0xFF000000.
            Return Color.FromArgb(QBColor(Index) - &H1000000)
        End Function

        Public Shared Function RandomRGBColor() As Color
            ' Alpha is fixed at 255, and each channel falls in 0–254 because Next excludes its
            ' upper bound.
            Return Color.FromArgb(255, _
                  m_Rnd.Next(0, 255), m_Rnd.Next(0, 255), _
                  m_Rnd.Next(0, 255))
        End Function

    End Class
#End Region
#Region "Internet"
    Public Class Internet
        Private Declare Function InternetGetConnectedState Lib _
              "wininet.dll" (ByRef Description As Int32,
              ByVal ReservedValue As Int32) As Boolean

        ''' <summary>
        ''' Asks wininet for the machine's connection state; the flags written into Desc are not
        ''' read, so only the Boolean result is used.
        ''' </summary>
        Public Shared Function CheckNet() As Boolean

            Dim Desc As Int32

            Return InternetGetConnectedState(Desc, 0)

        End Function
        ''' <summary>
        ''' Returns True once a read stream to the site opens; nothing is read from it, and any
        ''' exception, including a timeout, gives False.
        ''' </summary>
        Public Shared Function CheckForInternetConnection() As Boolean
            Try
                Using client = New WebClient()
                    Using stream = client.OpenRead("http://www.google.com")
                        Return True
                    End Using
                End Using
            Catch
                Return False
            End Try
        End Function
        Public Shared Function HasConnection() As Boolean
            Try
                ' Only DNS resolution is tested, so True means the name resolved, not that the
                ' host answered.
                Dim i As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry("www.google.com")
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
#End Region

#Region "WDS"
    Public Class WDS
        ''' <summary>
        ''' Separates the four parts that CreateP_All joins, so a reader can split them back on this
        ''' string.
        ''' </summary>
        Public Const sep As String = "#$%#"
        Public Shared Function CreateP_All(pStr As String) As String
            Dim SN As String = ""
            ' A new Guid is drawn on each call, so the same pStr gives a different result every
            ' time.
            Dim PGuid As Guid = Guid.NewGuid()
            Dim PKey As String = PGuid.ToString()
            ' Arguments run left to right, and CreateP1, CreateP2 and CreateP3 each append a hash
            ' and a comma to SN. CreateP4 therefore receives all three, for example "12,-34,56,".
            Return CreateP1(pStr, SN, PKey, True) & sep & CreateP2(PKey, SN, True) & sep & CreateP3(PKey.GetHashCode(), SN, True) & sep & CreateP4(SN, True)
        End Function
        Public Shared Function CreateP4(v1 As Object, pEncrypt As Boolean) As String
            Return (CLSHash.Encrypt(v1, "P4_PASSPHRASE_PLACEHOLDER", "P4_SALT_PLACEHOLDER", "MD5", 2, "IV_PLACEHOLDER16", 256))
        End Function
        Public Shared Function CreateP3(v1 As Object, ByRef sn As String, pEncrypt As Boolean) As String
            ' v1 is the integer hash of the Guid string, turned into text for CreateP44.
            Dim P3 As String = CreateP44(CStr(v1))
            sn += CStr(P3.GetHashCode()) + ","
            Return P3
        End Function
        Public Shared Function CreateP44(v1 As String) As String
            ' v1 is converted to Double implicitly; for example, "105023" gives 105023 / 10.5023 =
            ' 10000, times 50.633533 is about 506335.33, whose text form Hash_PWD then pads with
            ' random letters.
            Dim NN As Double = v1 / 10.5023 * 50.633533
            Return Hash_PWD(NN, False).ToLower()
        End Function

        Public Shared Function CreateP2(v1 As String, ByRef sn As String, pEncrypt As Boolean) As String
            Dim HashValue1 As String = "KEY_PLACEHOLDER_PART1" & Chr(255) & "KEY_PLACEHOLDER_PART2" & Chr(255)
            Dim _P2 As String = CreateHashCode2(v1)
            sn += CStr(_P2.GetHashCode()) + ","
            Return _P2
        End Function
        Public Shared Function CreateHashCode2(v1 As String) As String
            Dim HashValue1 As String = "KEY_PLACEHOLDER_PART1" & Chr(255) & "KEY_PLACEHOLDER_PART2" & Chr(255)
            ' The order is Hash_PWD padding, then the Hash_Value character shift, then Encrypt2
            ' with HashValue1 as the key.
            Return CLSHash.Encrypt2(Hash_Value(Hash_PWD(v1, False), True), HashValue1)
        End Function
        Public Shared Function CreateP1(v1 As String, ByRef sn As String, pKey As Object, pEncrypt As Boolean) As String
            ' The hash is taken from the plain input before it is encrypted.
            sn += CStr(v1.GetHashCode()) + ","
            Dim HashValue1 As String = CLSHash.Encrypt(v1, "P1_PASSPHRASE_PLACEHOLDER", "P1_SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
            ' The first encryption's output is encrypted again, keyed with the Guid text from
            ' CreateP_All.
            Dim P1 As String = CLSHash.Encrypt2(HashValue1, pKey)
            Return Hash_PWD(P1, False)
        End Function
        ''' <summary>
        ''' With Hash, codes 32–108 move up by 20, so 'A' (65) becomes 'U' (85). Without Hash, codes
        ''' 52–128 move down by 20, which returns each shifted character to its original.
        ''' </summary>
        Public Shared Function Hash_Value(ByVal S As String, Optional Hash As Boolean = True) As String
            Dim H_S As String
            H_S = "" : Dim b, i As Integer : Dim ch As String = ""
            If Hash Then
                For i = 1 To Len(S)
                    ch = Mid(S, i, 1)
                    If Asc(ch) >= 32 And Asc(ch) <= 108 Then
                        ch = Chr(Asc(Mid(S, i, 1)) + 20)
                    End If
                    H_S = H_S + ch
                Next
                Return H_S
            Else
                For i = 1 To Len(S)
                    ch = Mid(S, i, 1)
                    If Asc(ch) >= 52 And Asc(ch) <= 128 Then
                        ch = Chr(Asc(Mid(S, i, 1)) - 20)
                    End If
                    H_S = H_S + ch
                Next
                Return H_S
            End If
        End Function
        ''' <summary>
        ''' Joins the ASCII codes of each character, then sums the digits; for example, "AB" gives
        ''' "6566", so 6+5+6+6 = 23, which is returned as text.
        ''' </summary>
        Public Shared Function Val_Str(ByVal S As String) As String
            Dim HS As String : Dim i, b As Integer
            HS = "" : b = 0
            For i = 1 To Len(S)
                HS = HS & Asc(Mid(S, i, 1))
            Next
            For i = 1 To Len(HS)
                b = b + Val(Mid(HS, i, 1))
            Next
            Return b
        End Function
        ''' <summary>
        ''' With DII_Hash False, each character sits between two random letters, so "ab" becomes
        ''' something like "XaQYbZ". With True, characters 2, 5, 8 and so on are taken back, which
        ''' undoes the False form. An empty string returns "".
        ''' </summary>
        Public Shared Function Hash_PWD(ByVal S As String, ByVal DII_Hash As Boolean) As String
            Dim HS As String : Dim i, L, p As Integer
            If S.Length = 0 Then Return "" Else HS = ""
            If DII_Hash = False Then
                For i = 1 To S.Length
                    HS = HS & Get_Random_Char() & Mid(S, i, 1) _
                    & Get_Random_Char()
                Next
            Else : L = 2
                For p = 1 To S.Length
                    If p = L Then HS = HS + Mid(S, p, 1) : L = L + 3
                Next
            End If
            Return HS
        End Function
        Public Shared Function Get_Random_Char() As Char
            ' Rnd()*32 truncated gives 0–31, so the codes are 65–96: 'A' to 'Z' plus the six
            ' characters from '[' to '`'.
            Return Chr(Int(Rnd() * 32) + 65)
        End Function
    End Class
#End Region

#Region "ENum"
    Enum Noe_Form
        Form = 1
        Krypton = 2
    End Enum

    Enum Noe_GetEnumName
        نام
        مقدار
        نام_و_مقدار
    End Enum
    ''' <summary>
    ''' The record actions are numbered 0–6, and the two extra values sit at 100 and 200, apart from
    ''' that range.
    ''' </summary>
    Enum Noe_MSA_Mojavez
        همه = 0
        ايجاد_ركورد_جديد = 1
        نمايش_ركوردهاي_قبلي = 2
        ويرايش_ركورد_قبلي = 3
        حذف_ركورد = 4
        چاپ = 5
        نمودار = 6
        فرم = 100
        ذخيره = 200
    End Enum
    Enum Noe_NameTable
        T_CODING
        T_CODING2
        T_DETAIL
        TBSYCONSTANT
        TBPSPERSON
        T_INFO
        T_SANAD
        T_USERS
        T_MENUS
        T_INFO_BR
        T_INFO_BR_D
        T_BR_PARDAKHT
        T_KARTEX
        T_BASKOL
        T_PARVANEH
        T_INFO_PARVANEH
        T_INFO_CODING
        T_PAZIRESH
        T_KARTEX_P
        T_BAR
        T_SEND_SMS
        T_SH_JALASAT
        T_AM_MELK
        T_SH_GHIMAT
        T_SH_FISH
    End Enum

    Enum Noe_Program
        MSA = 1
        SPC = 2
        SQFE = 3
        SQA = 4
        UNC = 5
        COQ = 6

        حسابداری = 200
        انبار_و_فروش = 300
        تولید = 400
        حقوق_و_دستمزد = 500
        جمع_آوری_شیر = 600
        مرغ_داری = 700
        سهام = 800
        دبیرخانه = 900
        رزرو_و_پذیرش = 1000
        ''' <summary>
        ''' None uses 100, between the first group (1–6) and the second group (200 and above).
        ''' </summary>
        None = 100

    End Enum

#End Region
End Class
