''' <summary>
''' Converts a string into a single-byte, right-to-left ordered string by mapping each character
''' through a 256-entry table of form sets. FILL_AR_CHARS must run first to build the table. Win2Dos
''' then walks the input one position at a time. For each position, Fill_Char_CPN loads the
''' previous, current and next table entries into shared fields, and Win2Dos picks one of four forms
''' depending on whether the neighbours join. It appends or inserts that form into a buffer, then
''' reverses the buffer into the result. All working state lives in shared fields, which every
''' Win2Dos call resets and reuses.
''' </summary>
Public Class CLS_Win2Dos

    ''' <summary>
    ''' One table entry. Win2Dos outputs Main when neither neighbour joins, First when only the next
    ''' one does, Midle when both do and EEnd when only the previous one does. Con_N means the
    ''' character joins to the one after it, and CON_P means it accepts a join from the one before.
    ''' RighToLeft and Like_Old decide whether the output is appended or inserted.
    ''' </summary>
    Public Structure STT_Chars
        Dim First As Char
        Dim Midle As Char
        Dim EEnd As Char
        Dim Main As Char
        Dim Con_N As Boolean
        Dim CON_P As Boolean
        Dim RighToLeft As Boolean
        Dim Like_Old As Boolean
    End Structure


    ''' <summary>
    ''' Cursors into AR_S and AR_D. Win2Dos sets both to 0 on entry and advances them once per input
    ''' character.
    ''' </summary>
    Public Shared S_Pos As Integer
    Public Shared D_Pos As Integer
    ''' <summary>
    ''' Source characters and output buffer. Win2Dos sizes both to the input length, so the buffer
    ''' never holds more slots than there are characters to write.
    ''' </summary>
    Public Shared AR_S() As Char
    Public Shared AR_D() As Char
    ''' <summary>
    ''' Snapshots of the current, next and previous table entries. Fill_Char_CPN rewrites all three
    ''' before each character is processed.
    ''' </summary>
    Public Shared C_Char As STT_Chars
    Public Shared N_Char As STT_Chars
    Public Shared P_Char As STT_Chars
    ''' <summary>
    ''' Indexed by the Asc code of a character. Until FILL_AR_CHARS runs, every entry holds Chr(0)
    ''' forms and false flags.
    ''' </summary>
    Public Shared AR_CHARS(255) As STT_Chars

    ''' <summary>
    ''' Builds AR_CHARS. Each entry starts as an identity mapping, then the listed characters are
    ''' overridden, and a final pass clears RighToLeft wherever Like_Old is set. When two
    ''' assignments hit the same index, the later one wins.
    ''' </summary>
    Public Shared Sub FILL_AR_CHARS()
        Dim i As Integer
        ' Identity defaults, so characters without an override come out unchanged in all four
        ' forms and never join.
        For i = 0 To 255
            AR_CHARS(i).Main = Chr(i)
            AR_CHARS(i).First = Chr(i)
            AR_CHARS(i).Midle = Chr(i)
            AR_CHARS(i).EEnd = Chr(i)
            AR_CHARS(i).Con_N = False
            AR_CHARS(i).CON_P = False
            AR_CHARS(i).RighToLeft = False
            AR_CHARS(i).Like_Old = False
        Next
        ' Index 255 is treated like the "Normal" entries below: it is not right-to-left and can
        ' trigger the insert path in Win2Dos.
        AR_CHARS(255).Like_Old = True

        Dim x As Integer

        'Arabic-Start
        'Normal
        x = Asc("ً")
        ' "Normal" entries use one output character for all four forms and have both join flags
        ' false. A letter followed by one of these therefore sees no join to its right and takes
        ' its EEnd or Main form.
        AR_CHARS(x).Main = "["
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = False
        AR_CHARS(x).Like_Old = True
        'Normal
        x = Asc("ٌ")
        AR_CHARS(x).Main = "\"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = False
        AR_CHARS(x).Like_Old = True
        'Normal
        x = Asc("ٍ")
        AR_CHARS(x).Main = "]"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).Like_Old = True
        AR_CHARS(x).RighToLeft = False
        'Normal
        x = Asc("َ")
        AR_CHARS(x).Main = "^"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).Like_Old = True
        AR_CHARS(x).RighToLeft = False
        'Normal
        x = Asc("ُ")
        AR_CHARS(x).Main = "_"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).Like_Old = True
        AR_CHARS(x).RighToLeft = False
        'Normal
        x = Asc("‌")
        AR_CHARS(x).Main = "o"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).Like_Old = True
        AR_CHARS(x).RighToLeft = False
        'Normal
        x = Asc("ـ")
        AR_CHARS(x).Main = "q"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = False
        AR_CHARS(x).Like_Old = True
        'Normal
        x = Asc("ِ")
        AR_CHARS(x).Main = "r"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = False
        AR_CHARS(x).Like_Old = True
        'Normal
        x = Asc("ّ")
        AR_CHARS(x).Main = "s"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        ' This RighToLeft = True does not last: the final loop of this method resets it because
        ' Like_Old is also True. The next entry and the last entry behave the same way.
        AR_CHARS(x).RighToLeft = True
        AR_CHARS(x).Like_Old = True
        'Normal
        x = Asc("ْ")
        AR_CHARS(x).Main = "t"
        AR_CHARS(x).First = AR_CHARS(x).Main
        AR_CHARS(x).Midle = AR_CHARS(x).Main
        AR_CHARS(x).EEnd = AR_CHARS(x).Main
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = True
        AR_CHARS(x).Like_Old = True
        x = Asc("ﺁ")
        'Special
        AR_CHARS(x).Main = Chr(141)
        AR_CHARS(x).First = Chr(141)
        AR_CHARS(x).Midle = Chr(145)
        AR_CHARS(x).EEnd = Chr(145)
        ' Joins only to the previous letter. Because First equals Main and Midle equals EEnd, only
        ' the previous neighbour's Con_N changes what is output.
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True



        x = Asc("ﺍ")
        'Special
        AR_CHARS(x).Main = Chr(144)
        AR_CHARS(x).First = Chr(144)
        AR_CHARS(x).Midle = Chr(145)
        AR_CHARS(x).EEnd = Chr(145)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ة")
        'Special
        AR_CHARS(x).Main = Chr(249)
        AR_CHARS(x).First = Chr(251)
        AR_CHARS(x).Midle = Chr(250)
        AR_CHARS(x).EEnd = Chr(250)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺏ")
        'Special
        AR_CHARS(x).Main = Chr(143)
        ' Example with this letter three times in a row: the first gets First (161), the second
        ' gets Midle (162) and the third gets EEnd (160). The first has no previous joiner, and
        ' the last has no next character, so N_Char stays blank.
        AR_CHARS(x).First = Chr(161)
        AR_CHARS(x).Midle = Chr(162)
        AR_CHARS(x).EEnd = Chr(160)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﭖ")
        'Special
        AR_CHARS(x).Main = "}"
        AR_CHARS(x).First = Chr(127)
        AR_CHARS(x).Midle = Chr(128)
        AR_CHARS(x).EEnd = "~"
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺕ")
        'Special
        AR_CHARS(x).Main = Chr(165)
        AR_CHARS(x).First = Chr(167)
        AR_CHARS(x).Midle = Chr(168)
        AR_CHARS(x).EEnd = Chr(166)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺙ")
        'Special
        AR_CHARS(x).Main = Chr(169)
        AR_CHARS(x).First = Chr(145)
        AR_CHARS(x).Midle = Chr(146)
        AR_CHARS(x).EEnd = Chr(144)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺝ")
        'Special
        AR_CHARS(x).Main = Chr(147)
        AR_CHARS(x).First = Chr(149)
        AR_CHARS(x).Midle = Chr(170)
        AR_CHARS(x).EEnd = Chr(148)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﭺ")
        'Special
        AR_CHARS(x).Main = "u"
        AR_CHARS(x).First = "w"
        AR_CHARS(x).Midle = "x"
        AR_CHARS(x).EEnd = "v"
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺡ")
        'Special
        AR_CHARS(x).Main = Chr(171)
        AR_CHARS(x).First = Chr(173)
        AR_CHARS(x).Midle = Chr(174)
        AR_CHARS(x).EEnd = Chr(172)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺥ")
        'Special
        AR_CHARS(x).Main = Chr(175)
        AR_CHARS(x).First = Chr(177)
        AR_CHARS(x).Midle = Chr(178)
        AR_CHARS(x).EEnd = Chr(176)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺩ")
        'Special
        AR_CHARS(x).Main = Chr(179)
        AR_CHARS(x).First = Chr(179)
        AR_CHARS(x).Midle = Chr(180)
        AR_CHARS(x).EEnd = Chr(180)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺫ")
        'Special
        AR_CHARS(x).Main = Chr(181)
        AR_CHARS(x).First = Chr(181)
        AR_CHARS(x).Midle = Chr(182)
        AR_CHARS(x).EEnd = Chr(182)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺭ")
        'Special
        AR_CHARS(x).Main = Chr(183)
        AR_CHARS(x).First = Chr(183)
        AR_CHARS(x).Midle = Chr(184)
        AR_CHARS(x).EEnd = Chr(184)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺯ")
        'Special
        AR_CHARS(x).Main = Chr(185)
        AR_CHARS(x).First = Chr(185)
        AR_CHARS(x).Midle = Chr(186)
        AR_CHARS(x).EEnd = Chr(186)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ژ")
        'Special
        AR_CHARS(x).Main = "y"
        AR_CHARS(x).First = "y"
        AR_CHARS(x).Midle = "z"
        AR_CHARS(x).EEnd = "z"
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺱ")
        'Special
        AR_CHARS(x).Main = Chr(187)
        AR_CHARS(x).First = Chr(189)
        AR_CHARS(x).Midle = Chr(190)
        AR_CHARS(x).EEnd = Chr(188)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺵ")
        'Special
        AR_CHARS(x).Main = Chr(191)
        AR_CHARS(x).First = Chr(193)
        AR_CHARS(x).Midle = Chr(194)
        AR_CHARS(x).EEnd = Chr(192)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺹ")
        'Special
        AR_CHARS(x).Main = Chr(195)
        AR_CHARS(x).First = Chr(197)
        AR_CHARS(x).Midle = Chr(198)
        AR_CHARS(x).EEnd = Chr(196)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﺽ")
        'Special
        AR_CHARS(x).Main = Chr(199)
        AR_CHARS(x).First = Chr(201)
        AR_CHARS(x).Midle = Chr(202)
        AR_CHARS(x).EEnd = Chr(200)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻁ")
        'Special
        AR_CHARS(x).Main = Chr(203)
        AR_CHARS(x).First = Chr(205)
        AR_CHARS(x).Midle = Chr(206)
        AR_CHARS(x).EEnd = Chr(204)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ظ")
        'Special
        AR_CHARS(x).Main = Chr(207)
        AR_CHARS(x).First = Chr(209)
        AR_CHARS(x).Midle = Chr(210)
        AR_CHARS(x).EEnd = Chr(208)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻉ")
        'Special
        AR_CHARS(x).Main = Chr(211)
        AR_CHARS(x).First = Chr(213)
        AR_CHARS(x).Midle = Chr(214)
        AR_CHARS(x).EEnd = Chr(212)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻍ")
        'Special
        AR_CHARS(x).Main = Chr(215)
        AR_CHARS(x).First = Chr(217)
        AR_CHARS(x).Midle = Chr(218)
        AR_CHARS(x).EEnd = Chr(216)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻑ")
        'Special
        AR_CHARS(x).Main = Chr(219)
        AR_CHARS(x).First = Chr(221)
        AR_CHARS(x).Midle = Chr(222)
        AR_CHARS(x).EEnd = Chr(220)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻕ")
        'Special
        AR_CHARS(x).Main = Chr(223)
        AR_CHARS(x).First = Chr(225)
        AR_CHARS(x).Midle = Chr(226)
        AR_CHARS(x).EEnd = Chr(224)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﮎ")
        'Special
        AR_CHARS(x).Main = "{"
        AR_CHARS(x).First = Chr(129)
        AR_CHARS(x).Midle = Chr(130)
        AR_CHARS(x).EEnd = "|"
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻙ")
        'Special
        AR_CHARS(x).Main = "{"
        AR_CHARS(x).First = Chr(129)
        AR_CHARS(x).Midle = Chr(130)
        AR_CHARS(x).EEnd = "|"
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﮒ")
        'Special
        AR_CHARS(x).Main = Chr(131)
        AR_CHARS(x).First = Chr(133)
        AR_CHARS(x).Midle = Chr(134)
        AR_CHARS(x).EEnd = Chr(132)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻝ")
        'Special
        AR_CHARS(x).Main = Chr(231)
        AR_CHARS(x).First = Chr(233)
        AR_CHARS(x).Midle = Chr(234)
        AR_CHARS(x).EEnd = Chr(232)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻡ")
        'Special
        AR_CHARS(x).Main = Chr(235)
        AR_CHARS(x).First = Chr(237)
        AR_CHARS(x).Midle = Chr(238)
        AR_CHARS(x).EEnd = Chr(236)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻥ")
        'Special
        AR_CHARS(x).Main = Chr(239)
        AR_CHARS(x).First = Chr(241)
        AR_CHARS(x).Midle = Chr(242)
        AR_CHARS(x).EEnd = Chr(240)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻩ")
        'Special
        AR_CHARS(x).Main = Chr(243)
        AR_CHARS(x).First = Chr(245)
        AR_CHARS(x).Midle = Chr(246)
        AR_CHARS(x).EEnd = Chr(244)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻭ")
        'Special
        AR_CHARS(x).Main = Chr(247)
        AR_CHARS(x).First = Chr(247)
        AR_CHARS(x).Midle = Chr(248)
        AR_CHARS(x).EEnd = Chr(248)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ﻱ")
        'Special
        AR_CHARS(x).Main = Chr(135)
        AR_CHARS(x).First = Chr(136)
        AR_CHARS(x).Midle = Chr(137)
        AR_CHARS(x).EEnd = Chr(250)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ی")
        'Special
        AR_CHARS(x).Main = Chr(135)
        AR_CHARS(x).First = Chr(136)
        AR_CHARS(x).Midle = Chr(137)
        AR_CHARS(x).EEnd = Chr(250)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ئ")
        'Special
        AR_CHARS(x).Main = Chr(159)
        AR_CHARS(x).First = Chr(139)
        AR_CHARS(x).Midle = Chr(140)
        AR_CHARS(x).EEnd = Chr(138)
        AR_CHARS(x).Con_N = True
        AR_CHARS(x).CON_P = True
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc("ء")
        'Special
        AR_CHARS(x).Main = Chr(150)
        AR_CHARS(x).First = Chr(150)
        AR_CHARS(x).Midle = Chr(150)
        AR_CHARS(x).EEnd = Chr(150)
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = True
        '=============================
        x = Asc(" ")
        'Special
        AR_CHARS(x).Main = "p"
        AR_CHARS(x).First = "p"
        AR_CHARS(x).Midle = "p"
        AR_CHARS(x).EEnd = "p"
        AR_CHARS(x).Con_N = False
        AR_CHARS(x).CON_P = False
        AR_CHARS(x).RighToLeft = True
        AR_CHARS(x).Like_Old = True

        'Arabic-End 

        For i = 0 To 255
            If AR_CHARS(i).Like_Old Then
                AR_CHARS(i).RighToLeft = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills P_Char, C_Char and N_Char for position Pos of AR. Neighbours that fall outside the
    ''' array stay blank: Chr(0) forms and false join and direction flags.
    ''' </summary>
    Public Shared Sub Fill_Char_CPN(ByVal AR() As Char, ByVal Pos As Integer)
        ' Blanking first matters at the ends. At Pos 0, P_Char.Con_N is false, and at the last
        ' position, N_Char.CON_P is false. Like_Old is not part of this reset.
        P_Char.Main = Chr(0)
        P_Char.First = Chr(0)
        P_Char.Midle = Chr(0)
        P_Char.EEnd = Chr(0)
        P_Char.RighToLeft = False
        P_Char.Con_N = False
        P_Char.CON_P = False

        C_Char.Main = Chr(0)
        C_Char.First = Chr(0)
        C_Char.Midle = Chr(0)
        C_Char.EEnd = Chr(0)
        C_Char.RighToLeft = False
        C_Char.Con_N = False
        C_Char.CON_P = False

        N_Char.Main = Chr(0)
        N_Char.First = Chr(0)
        N_Char.Midle = Chr(0)
        N_Char.EEnd = Chr(0)
        N_Char.RighToLeft = False
        N_Char.Con_N = False
        N_Char.CON_P = False

        ' An out-of-range Pos leaves all three snapshots blank and returns early.
        If Pos < 0 Or Pos > AR.Length - 1 Then Exit Sub

        ' Only a position after the first has a previous character.
        If Pos > 0 Then
            P_Char = AR_CHARS(Asc(AR(Pos - 1)))
        End If

        ' Only a position before the last has a next character.
        If Pos < AR.Length - 1 Then
            N_Char = AR_CHARS(Asc(AR(Pos + 1)))
        End If
        Dim t As Integer
        t = Asc(AR(Pos))
        C_Char = AR_CHARS(Asc(AR(Pos)))

    End Sub

    ''' <summary>
    ''' Converts S and returns the reordered, form-mapped string. FILL_AR_CHARS must have run first.
    ''' An empty input returns an empty string.
    ''' </summary>
    Public Shared Function Win2Dos(ByVal S As String) As String
        ' Line feeds are removed before sizing the buffers, so they never take a slot. Carriage
        ' returns are kept and mapped like any other character.
        S = S.Replace(Chr(10), "")
        Dim D_S As String = ""
        Dim Res As String
        Dim M_Char As Char
        Dim Is_Old, R2L_P As Boolean
        Try
            Is_Old = False
            R2L_P = True

            S_Pos = 0
            D_Pos = 0
            ' Sizing to Length - 1 gives exactly one slot per character. For an empty S this gives
            ' zero-length arrays, the main loop does not run, and the result is "".
            ReDim Preserve AR_S(S.Length - 1)
            ReDim Preserve AR_D(S.Length - 1)

            Dim i As Integer
            ' The buffers persist across calls, and Preserve keeps old contents. Clearing them to
            ' Chr(0) is required because Get_End_Pos treats Chr(0) as the first free output slot.
            For i = 0 To AR_S.Length - 1
                AR_S(i) = Chr(0)
                AR_D(i) = Chr(0)
            Next
            S.CopyTo(0, AR_S, 0, S.Length)
            M_Char = Chr(0)
            Dim y As Integer
            ' One iteration per input character. S_Pos equals y throughout, and the neighbours are
            ' read from the original AR_S, not from the output.
            For y = 0 To AR_S.Length - 1
                Fill_Char_CPN(AR_S, S_Pos)


                ' Picks the contextual form from the two neighbours' join flags; the current
                ' character's own flags are not consulted. Example: for a letter between two
                ' joining letters, P_Char.Con_N and N_Char.CON_P are both true, so Midle is
                ' chosen.
                If P_Char.Con_N Then
                    If N_Char.CON_P Then
                        M_Char = C_Char.Midle
                    Else
                        M_Char = C_Char.EEnd
                    End If
                Else
                    If N_Char.CON_P Then
                        M_Char = C_Char.First
                    Else
                        M_Char = C_Char.Main
                    End If
                End If
                ' Takes the insert path in three cases. First: the current and previous characters
                ' are both not right-to-left, except at the first position. Second: the current
                ' character is not right-to-left, the previous one was Like_Old, and the one
                ' before that was not right-to-left. Third: the previous character is not
                ' right-to-left and the current one is Like_Old.
                If (Not P_Char.RighToLeft And Not C_Char.RighToLeft And S_Pos > 0) Or (Not C_Char.RighToLeft And Is_Old And Not R2L_P) Or (Not P_Char.RighToLeft And C_Char.Like_Old) Then
                    ' Steps back onto the last written slot and shifts from there to the right.
                    ' The new character lands before its predecessor, so after the final reversal
                    ' a left-to-right run keeps its reading order. D_Pos is clamped at 0 for the
                    ' first position.
                    D_Pos -= 1
                    If D_Pos < 0 Then D_Pos = 0
                    Shift_Chars(AR_D, D_Pos)

                Else
                    ' Right-to-left characters are appended at the first free slot, so the final
                    ' reversal shows them in reverse input order.
                    D_Pos = Get_End_Pos(AR_D)
                End If
                ' Carried into the next iteration's second insert test: whether this character was
                ' Like_Old, and whether the one before it was right-to-left.
                Is_Old = C_Char.Like_Old
                R2L_P = P_Char.RighToLeft
                AR_D(D_Pos) = M_Char
                S_Pos += 1
                D_Pos += 1
            Next
            'convert ar_d to string
            D_S = ""
            Dim x As Integer
            For x = 0 To AR_D.Length - 1
                D_S = AR_D(x) & D_S
            Next
            Res = D_S
        Catch ex As Exception
            ' D_S is only built after the main loop, so an exception there returns "ERR:" alone.
            ' An exception during the reversal returns "ERR:" followed by the partial text.
            Res = "ERR:" & D_S
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Moves AR(Pos) through the second-to-last element one slot to the right. The last element is
    ''' overwritten and lost. In Win2Dos it is still Chr(0) at that point, since fewer characters
    ''' have been written than there are slots.
    ''' </summary>
    Private Shared Sub Shift_Chars(ByRef AR() As Char, ByVal Pos As Integer)
        If Pos < 0 Then Exit Sub
        For x As Integer = AR.Length - 1 To Pos + 1 Step -1
            AR(x) = AR(x - 1)
        Next
        ' Placeholder only; Win2Dos overwrites this slot with the chosen form right after the
        ' shift.
        AR(Pos) = "*"
    End Sub
    ''' <summary>
    ''' Returns the index of the first Chr(0) slot, which is where Win2Dos appends. If no slot
    ''' matches, the function falls through and returns 0, the Integer default.
    ''' </summary>
    Private Shared Function Get_End_Pos(ByVal ar As Char()) As Integer
        For x As Integer = 0 To ar.Length - 1
            If ar(x) = Chr(0) Or ar(x) = "" Then Return x
        Next
    End Function

End Class
