' Computes how wide a piece of text will print in a given font and size, returning the width in
' the same units as the size. On each call the function fills a fresh 256-entry width table for
' the requested font. Each entry is a character's advance in thousandths of the size. It then
' zeroes every code outside the font's accepted range, walks the text one character at a time
' adding the table entry for each character code, and scales the total by size/1000. It reads
' glfNomeFonte when no font name is given and, through the ByRef parameter, writes that name back
' to the caller.
Option Explicit On

Imports VBLibrary

Imports System.Runtime.InteropServices
Imports VBLibrary.API
Imports iText
Imports SulLibrary.clsPDF.enuQuebraPagina

Partial Public Class clsPDF


    '===================================================================================================================================
    '   FUNÇÃO PARA CALCULAR O COMPRIMENTO DE UMA STRING
    '===================================================================================================================================
    Public Function LarguraString(parTexto As String, Optional ByRef parNomeFonte As String = "", Optional parTamanho As Double = 0) As Double
        ' An empty name, including the Optional default, means the current default font is used.
        ' Because parNomeFonte is ByRef, the assignment below also changes the caller's variable,
        ' so a caller passing an empty String variable gets the resolved font name back in it.
        If parNomeFonte = "" Then
            ' glfNomeFonte must hold one of the names tested below; any other value falls through
            ' every branch and makes the function return 0.
            parNomeFonte = glfNomeFonte
        End If

        ' DIc serves twice: first as the index while filling VetWidth, later as the 1-based
        ' character position in parTexto.
        Dim DIc As Short
        ' Inc receives the code of the current character and is used directly as the VetWidth
        ' index, so it has to land between 0 and 255.
        Dim Inc As Short
        ' VetWidth(255) declares indices 0 through 255, all starting at 0 on every call. Any code
        ' a branch does not assign keeps width 0 and adds nothing to the total; for example code
        ' 176 is never assigned in the Helvetica branch.
        Dim VetWidth(255) As Short
        ' CAla is the lowest code that keeps its width; every recognised font sets it to the space
        ' character (32), and for an unrecognised font it stays 0.
        Dim CAla As Short
        ' CAlu is the highest code that keeps its width: 251 for the text fonts and Symbol, 254
        ' for ZapfDingbats, and 0 for an unrecognised font, which later zeroes the whole table.
        Dim CAlu As Short

        'Automatico USANDO A FONTE COURIER SEMPRE cpi=8
        If parNomeFonte = "Courier" Or parNomeFonte = "Courier-Bold" Or parNomeFonte = "Courier-BoldOblique" Or parNomeFonte = "Courier-Oblique" Or parNomeFonte = "Courier New" Then
            ' Courier, its three variants and "Courier New" share one table in which every
            ' assigned code is 600 wide, so width grows linearly with the count of assigned
            ' characters: "ABC" at size 12 gives 3 × 600 × 12 / 1000 = 21.6.
            CAlu = 251
            ' Together with CAlu = 251 this keeps codes 32 to 251 and drops control codes below
            ' the space.
            CAla = Asc(" ")
            ' Every code from space (32) to tilde (126) gets 600; Asc(" ") and Asc("~") supply
            ' those bounds, so all printable ASCII measures the same.
            For DIc = Asc(" ") To Asc("~")
                VetWidth(DIc) = 600
            Next
            ' In the 161–208 block most codes are 600, but six codes (176, 181, 190, 192, 201,
            ' 204) are set back to 0 inside the loop, so they measure as zero width.
            For DIc = 161 To 208
                VetWidth(DIc) = 600
                ' These tests run after the 600 assignment in the same pass, so the later value 0
                ' wins for the listed codes.
                If DIc = 176 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 181 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 190 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 192 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next

            ' Outside the two ranges only these twelve codes between 225 and 251 get a width;
            ' codes such as 209–224 and 226 stay 0 for Courier.
            VetWidth(225) = 600
            VetWidth(227) = 600
            VetWidth(232) = 600
            VetWidth(233) = 600
            VetWidth(234) = 600
            VetWidth(235) = 600
            VetWidth(241) = 600
            VetWidth(245) = 600
            VetWidth(248) = 600
            VetWidth(249) = 600
            VetWidth(250) = 600
            VetWidth(251) = 600
        ElseIf parNomeFonte = "Helvetica" Or parNomeFonte = "Helvetica-Oblique" Then
            ' Plain Helvetica and Helvetica-Oblique use the same widths, so slanting does not
            ' change the measured length. Example: "Hi" at size 10 gives (722 + 222) × 10 / 1000 =
            ' 9.44.
            CAlu = 251
            CAla = Asc(" ")
            ' Values are per-character advances in thousandths of the font size; space and
            ' exclamation mark both count 278 in this table.
            VetWidth(32) = 278
            VetWidth(33) = 278
            VetWidth(34) = 355
            VetWidth(35) = 556 '#
            VetWidth(36) = 556 '$
            VetWidth(37) = 889 '%
            VetWidth(38) = 667 '&
            VetWidth(39) = 222 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 389 '*
            VetWidth(43) = 584 '+
            VetWidth(44) = 278 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 278 '.
            VetWidth(47) = 278 '/
            ' All ten digits share one width (556), so numbers with the same digit count measure
            ' the same regardless of which digits they contain.
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 556
            Next
            VetWidth(58) = 278 ':
            VetWidth(59) = 278 ';
            VetWidth(60) = 584 '<
            VetWidth(61) = 584 '=
            VetWidth(62) = 584 '>
            VetWidth(63) = 556 '?
            VetWidth(64) = 1015 '@
            VetWidth(65) = 667 'A
            VetWidth(66) = 667 'B
            VetWidth(67) = 722 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 667 'E
            VetWidth(70) = 611 'F
            VetWidth(71) = 778 'G
            VetWidth(72) = 722 'H
            VetWidth(73) = 278 'I
            VetWidth(74) = 500 'J
            VetWidth(75) = 667 'K
            VetWidth(76) = 556 'L
            VetWidth(77) = 833 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 778 'O
            VetWidth(80) = 667 'P
            VetWidth(81) = 778 'Q
            VetWidth(82) = 722 'R
            VetWidth(83) = 667 'S
            VetWidth(84) = 611 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 667 'V
            VetWidth(87) = 944 'W
            VetWidth(88) = 667 'X
            VetWidth(89) = 667 'Y
            VetWidth(90) = 611 'Z
            VetWidth(91) = 278 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 278 ']
            VetWidth(94) = 469 '^
            VetWidth(95) = 556 '_
            VetWidth(96) = 222 '`
            VetWidth(97) = 556 'a
            VetWidth(98) = 556 'b
            VetWidth(99) = 500 'c
            VetWidth(100) = 556 'd
            VetWidth(101) = 556 'e
            VetWidth(102) = 278 'f
            VetWidth(103) = 556 'g
            VetWidth(104) = 556 'h
            VetWidth(105) = 222 'i
            VetWidth(106) = 222 'j
            VetWidth(107) = 500 'k
            VetWidth(108) = 222 'l
            VetWidth(109) = 833 'm
            VetWidth(110) = 556 'n
            VetWidth(111) = 556 'o
            VetWidth(112) = 556 'p
            VetWidth(113) = 556 'q
            VetWidth(114) = 333 'r
            VetWidth(115) = 500 's
            VetWidth(116) = 278 't
            VetWidth(117) = 556 'u
            VetWidth(118) = 500 'v
            VetWidth(119) = 722 'w
            VetWidth(120) = 500 'x
            VetWidth(121) = 500 'y
            VetWidth(122) = 500 'z
            VetWidth(123) = 334 '{
            VetWidth(124) = 260 '|
            VetWidth(125) = 334 '}
            VetWidth(126) = 584 '~
            ' From here the table covers selected codes above 126; codes 127–160 are never
            ' assigned for this font and therefore contribute 0.
            VetWidth(161) = 333 'ˇ
            VetWidth(162) = 556 '˘
            VetWidth(163) = 556 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 556 'Ľ
            VetWidth(166) = 556 '¦
            VetWidth(167) = 556 '§
            VetWidth(168) = 556 '¨
            VetWidth(169) = 191 '©
            VetWidth(170) = 333 'Ş
            VetWidth(171) = 556 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 500 '®
            VetWidth(175) = 500 'Ż
            ' Code 176 is skipped between these assignments, as are 181 and 190 below, so those
            ' codes stay 0 for Helvetica.
            VetWidth(177) = 556 '±
            VetWidth(178) = 556 '˛
            VetWidth(179) = 556 'ł
            VetWidth(180) = 278 '´
            VetWidth(182) = 537 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 222 '¸
            VetWidth(185) = 333
            VetWidth(186) = 333 'ş
            VetWidth(187) = 556 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 611
            ' Codes 193–207 take 333, except 201 and 204, which are forced to 0; code 192 is never
            ' assigned and also stays 0.
            For DIc = 193 To 207
                VetWidth(DIc) = 333 'A-ą
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            ' Past 208 only the listed codes between 225 and 251 are given widths; the rest of
            ' 209–251 stays 0.
            VetWidth(208) = 1000 'đ
            VetWidth(225) = 1000
            VetWidth(227) = 370
            VetWidth(232) = 556
            VetWidth(233) = 778
            VetWidth(234) = 1000
            VetWidth(235) = 365
            VetWidth(241) = 889
            VetWidth(245) = 278
            VetWidth(248) = 222
            VetWidth(249) = 611
            VetWidth(250) = 944
            VetWidth(251) = 611
        ElseIf parNomeFonte = "Helvetica-Bold" Or parNomeFonte = "Helvetica-BoldOblique" Then
            ' Bold and bold-oblique Helvetica share this table. Many entries differ from the
            ' regular table: "Hi" at size 10 gives (722 + 278) × 10 / 1000 = 10.0 here, against
            ' 9.44 in regular Helvetica.
            CAlu = 251
            CAla = Asc(" ")
            ' The same code layout as regular Helvetica is used, so the same codes (176, 181, 190,
            ' 192, 201, 204 and the gaps above 208) remain 0.
            VetWidth(32) = 278
            VetWidth(33) = 333
            VetWidth(34) = 474
            VetWidth(35) = 556 '#
            VetWidth(36) = 556 '$
            VetWidth(37) = 889 '%
            VetWidth(38) = 722 '&
            VetWidth(39) = 278 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 389 '*
            VetWidth(43) = 584 '+
            VetWidth(44) = 278 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 278 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 556
            Next
            ' Colon and semicolon are wider in bold (333) than in regular Helvetica (278), one of
            ' the places where the two tables diverge.
            VetWidth(58) = 333 ':
            VetWidth(59) = 333 ';
            VetWidth(60) = 584 '<
            VetWidth(61) = 584 '=
            VetWidth(62) = 584 '>
            VetWidth(63) = 611 '?
            VetWidth(64) = 975 '@
            VetWidth(65) = 722 'A
            VetWidth(66) = 722 'B
            VetWidth(67) = 722 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 667 'E
            VetWidth(70) = 611 'F
            VetWidth(71) = 778 'G
            VetWidth(72) = 722 'H
            VetWidth(73) = 278 'I
            VetWidth(74) = 556 'J
            VetWidth(75) = 722 'K
            VetWidth(76) = 611 'L
            VetWidth(77) = 833 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 778 'O
            VetWidth(80) = 667 'P
            VetWidth(81) = 778 'Q
            VetWidth(82) = 722 'R
            VetWidth(83) = 667 'S
            VetWidth(84) = 611 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 667 'V
            VetWidth(87) = 944 'W
            VetWidth(88) = 667 'X
            VetWidth(89) = 667 'Y
            VetWidth(90) = 611 'Z
            VetWidth(91) = 333 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 333 ']
            VetWidth(94) = 584 '^
            VetWidth(95) = 556 '_
            VetWidth(96) = 278 '`
            VetWidth(97) = 556 'a
            VetWidth(98) = 611 'b
            VetWidth(99) = 556 'c
            VetWidth(100) = 611 'd
            VetWidth(101) = 556 'e
            VetWidth(102) = 333 'f
            VetWidth(103) = 611 'g
            VetWidth(104) = 611 'h
            VetWidth(105) = 278 'i
            VetWidth(106) = 278 'j
            VetWidth(107) = 556 'k
            VetWidth(108) = 278 'l
            VetWidth(109) = 889 'm
            VetWidth(110) = 611 'n
            VetWidth(111) = 611 'o
            VetWidth(112) = 611 'p
            VetWidth(113) = 611 'q
            VetWidth(114) = 389 'r
            VetWidth(115) = 556 's
            VetWidth(116) = 333 't
            VetWidth(117) = 611 'u
            VetWidth(118) = 556 'v
            VetWidth(119) = 778 'w
            VetWidth(120) = 556 'x
            VetWidth(121) = 556 'y
            VetWidth(122) = 500 'z
            VetWidth(123) = 389 '{
            VetWidth(124) = 280 '|
            VetWidth(125) = 389 '}
            VetWidth(126) = 584 '~
            VetWidth(161) = 333 'ˇ
            VetWidth(162) = 556 '˘
            VetWidth(163) = 556 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 556 'Ľ
            VetWidth(166) = 556 '¦
            VetWidth(167) = 556 '§
            VetWidth(168) = 556 '¨
            VetWidth(169) = 238 '©
            VetWidth(170) = 500 'Ş
            VetWidth(171) = 556 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 611 '®
            VetWidth(175) = 611 'Ż
            VetWidth(177) = 556 '±
            VetWidth(178) = 556 '˛
            VetWidth(179) = 556 'ł
            VetWidth(180) = 278 '´
            VetWidth(182) = 556 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 278 '¸
            VetWidth(185) = 500
            VetWidth(186) = 500 'ş
            VetWidth(187) = 556 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 611
            ' Same pattern as the regular table: 333 for 193–207, with 201 and 204 cleared to 0.
            For DIc = 193 To 207
                VetWidth(DIc) = 333
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            ' Code 208 and the listed codes in 225–251 close the bold table; 232 and 248 differ
            ' from regular Helvetica (611 against 556, 278 against 222).
            VetWidth(208) = 1000
            VetWidth(225) = 1000
            VetWidth(227) = 370
            VetWidth(232) = 611
            VetWidth(233) = 778
            VetWidth(234) = 1000
            VetWidth(235) = 365
            VetWidth(241) = 889
            VetWidth(245) = 278
            VetWidth(248) = 278
            VetWidth(249) = 611
            VetWidth(250) = 944
            VetWidth(251) = 611
        ElseIf parNomeFonte = "Symbol" Then
            ' Symbol assigns almost every code from 32 upward, unlike the text fonts, which leave
            ' gaps. Digits are 500, so "10" at size 8 gives 1000 × 8 / 1000 = 8.
            CAlu = 251
            CAla = Asc(" ")
            ' Entries 32–126 are all assigned, so every printable ASCII code has a nonzero width
            ' in this table.
            VetWidth(32) = 250
            VetWidth(33) = 333 '!
            VetWidth(34) = 713
            VetWidth(35) = 500 '#
            VetWidth(36) = 549 '$
            VetWidth(37) = 833 '%
            VetWidth(38) = 778 '&
            VetWidth(39) = 439 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 500 '*
            VetWidth(43) = 549 '+
            VetWidth(44) = 250 ',
            VetWidth(45) = 549 '-
            VetWidth(46) = 250 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 500
            Next
            VetWidth(58) = 278 ':
            VetWidth(59) = 278 ';
            VetWidth(60) = 549 '<
            VetWidth(61) = 549 '=
            VetWidth(62) = 549 '>
            VetWidth(63) = 444 '?
            VetWidth(64) = 549 '@
            ' Uppercase widths here differ letter by letter from the text fonts; for example "R"
            ' is 556 here but 722 in both Helvetica tables.
            VetWidth(65) = 722 'A
            VetWidth(66) = 667 'B
            VetWidth(67) = 722 'C
            VetWidth(68) = 612 'D
            VetWidth(69) = 611 'E
            VetWidth(70) = 763 'F
            VetWidth(71) = 603 'G
            VetWidth(72) = 722 'H
            VetWidth(73) = 333 'I
            VetWidth(74) = 631 'J
            VetWidth(75) = 722 'K
            VetWidth(76) = 686 'L
            VetWidth(77) = 889 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 722 'O
            VetWidth(80) = 768 'P
            VetWidth(81) = 741 'Q
            VetWidth(82) = 556 'R
            VetWidth(83) = 592 'S
            VetWidth(84) = 611 'T
            VetWidth(85) = 690 'U
            VetWidth(86) = 439 'V
            VetWidth(87) = 768 'W
            VetWidth(88) = 645 'X
            VetWidth(89) = 795 'Y
            VetWidth(90) = 611 'Z
            VetWidth(91) = 333 '[
            VetWidth(92) = 863 '\
            VetWidth(93) = 333 ']
            VetWidth(94) = 658 '^
            VetWidth(95) = 500 '_
            VetWidth(96) = 500 '`
            VetWidth(97) = 631 'a
            VetWidth(98) = 549 'b
            VetWidth(99) = 549 'c
            VetWidth(100) = 494 'd
            VetWidth(101) = 439 'e
            VetWidth(102) = 521 'f
            VetWidth(103) = 411 'g
            VetWidth(104) = 603 'h
            VetWidth(105) = 329 'i
            VetWidth(106) = 603 'j
            VetWidth(107) = 549 'k
            VetWidth(108) = 549 'l
            VetWidth(109) = 576 'm
            VetWidth(110) = 521 'n
            VetWidth(111) = 549 'o
            VetWidth(112) = 549 'p
            VetWidth(113) = 521 'q
            VetWidth(114) = 549 'r
            VetWidth(115) = 603 's
            VetWidth(116) = 439 't
            VetWidth(117) = 576 'u
            VetWidth(118) = 713 'v
            VetWidth(119) = 686 'w
            VetWidth(120) = 493 'x
            VetWidth(121) = 686 'y
            VetWidth(122) = 494 'z
            VetWidth(123) = 480 '{
            VetWidth(124) = 200 '|
            VetWidth(125) = 480 '}
            VetWidth(126) = 549 '~
            ' Code 160 is assigned only in this branch; every other font leaves it at 0.
            VetWidth(160) = 750
            VetWidth(161) = 620 'ˇ
            VetWidth(162) = 247 '˘
            VetWidth(163) = 549 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 713 'Ľ
            VetWidth(166) = 500 '¦
            VetWidth(167) = 753 '§
            VetWidth(168) = 753 '¨
            VetWidth(169) = 753 '©
            VetWidth(170) = 753 'Ş
            VetWidth(171) = 1042 '«
            VetWidth(172) = 987 '¬
            VetWidth(173) = 603
            VetWidth(174) = 987 '®
            VetWidth(175) = 603 'Ż
            VetWidth(176) = 400 '°
            VetWidth(177) = 549 '±
            VetWidth(178) = 411 '˛
            VetWidth(179) = 549 'ł
            VetWidth(180) = 549 '´
            VetWidth(181) = 713 'ľ
            VetWidth(182) = 494 '¶
            VetWidth(183) = 460 '·
            VetWidth(184) = 549 '¸
            VetWidth(185) = 549
            VetWidth(186) = 549 'ş
            VetWidth(187) = 549 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 603 '˝
            VetWidth(190) = 1000
            VetWidth(191) = 658 'ż
            VetWidth(192) = 823 'Ŕ
            VetWidth(193) = 686 'Á
            VetWidth(194) = 795 'Â
            VetWidth(195) = 987 'Ă
            VetWidth(196) = 768 'Ä
            VetWidth(197) = 768 'Ĺ
            VetWidth(198) = 823 'Ć
            VetWidth(199) = 768 'Ç
            VetWidth(200) = 768 'Č
            ' Codes 201 through 207 all get 713; unlike the text fonts, 201 and 204 keep a nonzero
            ' width here.
            For DIc = 201 To 207
                VetWidth(DIc) = 713
            Next
            VetWidth(208) = 768 'Ń
            VetWidth(209) = 713 'Ń
            VetWidth(210) = 790 'Ň
            VetWidth(211) = 790 'Ë
            VetWidth(212) = 890 'Ô
            VetWidth(213) = 823 'Ő
            VetWidth(214) = 549 'Ö
            VetWidth(215) = 250 '*
            VetWidth(216) = 713 'Ř
            VetWidth(217) = 603 'Ů
            VetWidth(218) = 603 'Ú
            VetWidth(219) = 1042 'Ű
            VetWidth(220) = 987 'Ü
            VetWidth(221) = 603 'ý
            VetWidth(222) = 987 'Ţ
            VetWidth(223) = 603 'ß
            VetWidth(224) = 494 'ŕ
            VetWidth(225) = 329 'á
            VetWidth(226) = 790 'â
            VetWidth(227) = 790 'ă
            VetWidth(228) = 786 'ä
            VetWidth(229) = 713 'ĺ
            ' Codes 230–235 get 384 and 236–239 get 494 because the test is DIc > 235. Code 240 is
            ' never assigned and stays 0.
            For DIc = 230 To 239
                If DIc > 235 Then
                    VetWidth(DIc) = 494
                Else
                    VetWidth(DIc) = 384
                End If
            Next
            VetWidth(241) = 329 'ń
            VetWidth(242) = 274 'ň
            VetWidth(243) = 686 'ó
            VetWidth(244) = 686 'ô
            VetWidth(245) = 686 'ő
            ' By the same rule 246–251 get 384 and 252–254 get 494. Because CAlu is 251, the clamp
            ' loop later resets 252–254 to 0, so only 246–251 count.
            For DIc = 246 To 254
                If DIc > 251 Then
                    VetWidth(DIc) = 494
                Else
                    VetWidth(DIc) = 384
                End If
            Next
        ElseIf parNomeFonte = "Times-Bold" Then
            ' Only the exact name "Times-Bold" reaches this table; a bare "Times" matches no
            ' branch and measures 0. Example: "W" at size 9 gives 1000 × 9 / 1000 = 9.
            CAlu = 251
            CAla = Asc(" ")
            ' Space is 250 and each digit 500 in all four Times tables, so a run of digits and
            ' spaces measures the same in every Times style.
            VetWidth(32) = 250
            VetWidth(33) = 333
            VetWidth(34) = 555
            VetWidth(35) = 500
            VetWidth(36) = 500
            VetWidth(37) = 1000 '%
            VetWidth(38) = 833 '&
            VetWidth(39) = 333 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 500 '*
            VetWidth(43) = 570 '+
            VetWidth(44) = 250 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 250 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57
                VetWidth(DIc) = 500
            Next
            VetWidth(58) = 333 ':
            VetWidth(59) = 333 ';
            VetWidth(60) = 570 '<
            VetWidth(61) = 570 '=
            VetWidth(62) = 570 '>
            VetWidth(63) = 500 '?
            VetWidth(64) = 930 '@
            VetWidth(65) = 722 'A
            VetWidth(66) = 667 'B
            VetWidth(67) = 722 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 667 'E
            VetWidth(70) = 611 'F
            VetWidth(71) = 778 'G
            VetWidth(72) = 778 'H
            VetWidth(73) = 389 'I
            VetWidth(74) = 500 'J
            VetWidth(75) = 778 'K
            VetWidth(76) = 667 'L
            VetWidth(77) = 944 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 778 'O
            VetWidth(80) = 611 'P
            VetWidth(81) = 778 'Q
            VetWidth(82) = 722 'R
            VetWidth(83) = 556 'S
            VetWidth(84) = 667 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 722 'V
            VetWidth(87) = 1000 'W
            VetWidth(88) = 722 'X
            VetWidth(89) = 722 'Y
            VetWidth(90) = 667 'Z
            VetWidth(91) = 333 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 333 ']
            VetWidth(94) = 581 '^
            VetWidth(95) = 500 '_
            VetWidth(96) = 333 '`
            VetWidth(97) = 500 'a
            VetWidth(98) = 556 'b
            VetWidth(99) = 444 'c
            VetWidth(100) = 556 'd
            VetWidth(101) = 444 'e
            VetWidth(102) = 333 'f
            VetWidth(103) = 500 'g
            VetWidth(104) = 556 'h
            VetWidth(105) = 278 'i
            VetWidth(106) = 333 'j
            VetWidth(107) = 556 'k
            VetWidth(108) = 278 'l
            VetWidth(109) = 833 'm
            VetWidth(110) = 556 'n
            VetWidth(111) = 500 'o
            VetWidth(112) = 556 'p
            VetWidth(113) = 556 'q
            VetWidth(114) = 444 'r
            VetWidth(115) = 389 's
            VetWidth(116) = 333 't
            VetWidth(117) = 556 'u
            VetWidth(118) = 500 'v
            VetWidth(119) = 722 'w
            VetWidth(120) = 500 'x
            VetWidth(121) = 500 'y
            VetWidth(122) = 444 'z
            VetWidth(123) = 394 '{
            VetWidth(124) = 220 '|
            VetWidth(125) = 394 '}
            VetWidth(126) = 520 '~
            VetWidth(161) = 333 'ˇ
            VetWidth(162) = 500 '˘
            VetWidth(163) = 500 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 500 'Ľ
            VetWidth(166) = 500 '¦
            VetWidth(167) = 500 '§
            VetWidth(168) = 500 '¨
            VetWidth(169) = 278 '©
            VetWidth(170) = 500 'Ş
            VetWidth(171) = 500 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 556 '®
            VetWidth(175) = 556 'Ż
            VetWidth(177) = 500 '±
            VetWidth(178) = 500 '˛
            VetWidth(179) = 500 'ł
            VetWidth(180) = 250 '´
            VetWidth(182) = 540 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 333 '¸
            VetWidth(185) = 500
            VetWidth(186) = 500 'ş
            VetWidth(187) = 500 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 500
            ' As in Helvetica, 193–207 take 333 except 201 and 204, which are zeroed; 176, 181,
            ' 190 and 192 are never set.
            For DIc = 193 To 207
                VetWidth(DIc) = 333
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            ' The remaining assignments cover 208 and selected codes in 225–251; the others in
            ' that span stay 0.
            VetWidth(208) = 1000
            VetWidth(225) = 1000
            VetWidth(227) = 300
            VetWidth(232) = 667
            VetWidth(233) = 778
            VetWidth(234) = 1000
            VetWidth(235) = 330
            VetWidth(241) = 722
            VetWidth(245) = 278
            VetWidth(248) = 278
            VetWidth(249) = 500
            VetWidth(250) = 722
            VetWidth(251) = 556
        ElseIf parNomeFonte = "Times-BoldItalic" Then
            ' Bold italic has its own table, differing from Times-Bold in many letters: "m" is 778
            ' here and 833 in Times-Bold, so at size 10 it measures 7.78 against 8.33.
            CAlu = 251
            CAla = Asc(" ")
            ' The layout of assigned and unassigned codes matches the other Times tables; only the
            ' values change.
            VetWidth(32) = 250
            VetWidth(33) = 389 '!
            VetWidth(34) = 555
            VetWidth(35) = 500 '#
            VetWidth(36) = 500 '$
            VetWidth(37) = 833 '%
            VetWidth(38) = 778 '&
            VetWidth(39) = 333 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 500 '*
            VetWidth(43) = 570 '+
            VetWidth(44) = 250 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 250 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 500
            Next
            VetWidth(58) = 333 ':
            VetWidth(59) = 333 ';
            VetWidth(60) = 570 '<
            VetWidth(61) = 570 '=
            VetWidth(62) = 570 '>
            VetWidth(63) = 500 '?
            VetWidth(64) = 832 '@
            VetWidth(65) = 667 'A
            VetWidth(66) = 667 'B
            VetWidth(67) = 667 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 667 'E
            VetWidth(70) = 667 'F
            VetWidth(71) = 722 'G
            VetWidth(72) = 778 'H
            VetWidth(73) = 389 'I
            VetWidth(74) = 500 'J
            VetWidth(75) = 667 'K
            VetWidth(76) = 611 'L
            VetWidth(77) = 889 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 722 'O
            VetWidth(80) = 611 'P
            VetWidth(81) = 722 'Q
            VetWidth(82) = 667 'R
            VetWidth(83) = 556 'S
            VetWidth(84) = 611 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 667 'V
            VetWidth(87) = 889 'W
            VetWidth(88) = 667 'X
            VetWidth(89) = 611 'Y
            VetWidth(90) = 611 'Z
            VetWidth(91) = 333 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 333 ']
            VetWidth(94) = 570 '^
            VetWidth(95) = 500 '_
            VetWidth(96) = 333 '`
            VetWidth(97) = 500 'a
            VetWidth(98) = 500 'b
            VetWidth(99) = 444 'c
            VetWidth(100) = 500 'd
            VetWidth(101) = 444 'e
            VetWidth(102) = 333 'f
            VetWidth(103) = 500 'g
            VetWidth(104) = 556 'h
            VetWidth(105) = 278 'i
            VetWidth(106) = 278 'j
            VetWidth(107) = 500 'k
            VetWidth(108) = 278 'l
            VetWidth(109) = 778 'm
            VetWidth(110) = 556 'n
            VetWidth(111) = 500 'o
            VetWidth(112) = 500 'p
            VetWidth(113) = 500 'q
            VetWidth(114) = 389 'r
            VetWidth(115) = 389 's
            VetWidth(116) = 278 't
            VetWidth(117) = 556 'u
            VetWidth(118) = 444 'v
            VetWidth(119) = 667 'w
            VetWidth(120) = 500 'x
            VetWidth(121) = 444 'y
            VetWidth(122) = 389 'z
            VetWidth(123) = 348 '{
            VetWidth(124) = 220 '|
            VetWidth(125) = 348 '}
            VetWidth(126) = 570 '~
            VetWidth(161) = 389 'ˇ
            VetWidth(162) = 500 '˘
            VetWidth(163) = 500 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 500 'Ľ
            VetWidth(166) = 500 '¦
            VetWidth(167) = 500 '§
            VetWidth(168) = 500 '¨
            VetWidth(169) = 278 '©
            VetWidth(170) = 500 'Ş
            VetWidth(171) = 500 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 556 '®
            VetWidth(175) = 556 'Ż
            VetWidth(177) = 500 '±
            VetWidth(178) = 500 '˛
            VetWidth(179) = 500 'ł
            VetWidth(180) = 250 '´
            VetWidth(182) = 500 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 333 '¸
            VetWidth(185) = 500
            VetWidth(186) = 500 'ş
            VetWidth(187) = 500 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 500
            For DIc = 193 To 207
                VetWidth(DIc) = 333
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            VetWidth(208) = 1000
            ' Codes 225 and 234 are 944 here, while Times-Bold uses 1000 for both.
            VetWidth(225) = 944
            VetWidth(227) = 266
            VetWidth(232) = 611
            VetWidth(233) = 722
            VetWidth(234) = 944
            VetWidth(235) = 300
            VetWidth(241) = 722
            VetWidth(245) = 278
            VetWidth(248) = 278
            VetWidth(249) = 500
            VetWidth(250) = 722
            VetWidth(251) = 500
        ElseIf parNomeFonte = "Times-Italic" Then
            ' Times-Italic example: "ab" at size 10 gives (500 + 500) × 10 / 1000 = 10.0. "A" is
            ' 611 here, narrower than the 722 in Times-Roman.
            CAlu = 251
            CAla = Asc(" ")
            ' Same coverage pattern as the other Times tables, with 176, 181, 190, 192, 201 and
            ' 204 left at 0.
            VetWidth(32) = 250
            VetWidth(33) = 333 '!
            VetWidth(34) = 420
            VetWidth(35) = 500 '#
            VetWidth(36) = 500 '$
            VetWidth(37) = 833 '%
            VetWidth(38) = 778 '&
            VetWidth(39) = 333 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 500 '*
            VetWidth(43) = 675 '+
            VetWidth(44) = 250 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 250 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 500
            Next
            VetWidth(58) = 333 ':
            VetWidth(59) = 333 ';
            VetWidth(60) = 675 '<
            VetWidth(61) = 675 '=
            VetWidth(62) = 675 '>
            VetWidth(63) = 500 '?
            VetWidth(64) = 920 '@
            VetWidth(65) = 611 'A
            VetWidth(66) = 611 'B
            VetWidth(67) = 667 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 611 'E
            VetWidth(70) = 611 'F
            VetWidth(71) = 722 'G
            VetWidth(72) = 722 'H
            VetWidth(73) = 333 'I
            VetWidth(74) = 444 'J
            VetWidth(75) = 667 'K
            VetWidth(76) = 556 'L
            VetWidth(77) = 833 'M
            VetWidth(78) = 667 'N
            VetWidth(79) = 722 'O
            VetWidth(80) = 611 'P
            VetWidth(81) = 722 'Q
            VetWidth(82) = 611 'R
            VetWidth(83) = 500 'S
            VetWidth(84) = 556 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 611 'V
            VetWidth(87) = 833 'W
            VetWidth(88) = 611 'X
            VetWidth(89) = 556 'Y
            VetWidth(90) = 556 'Z
            VetWidth(91) = 389 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 389 ']
            VetWidth(94) = 422 '^
            VetWidth(95) = 500 '_
            VetWidth(96) = 333 '`
            VetWidth(97) = 500 'a
            VetWidth(98) = 500 'b
            VetWidth(99) = 444 'c
            VetWidth(100) = 500 'd
            VetWidth(101) = 444 'e
            VetWidth(102) = 278 'f
            VetWidth(103) = 500 'g
            VetWidth(104) = 500 'h
            VetWidth(105) = 278 'i
            VetWidth(106) = 278 'j
            VetWidth(107) = 444 'k
            VetWidth(108) = 278 'l
            VetWidth(109) = 722 'm
            VetWidth(110) = 500 'n
            VetWidth(111) = 500 'o
            VetWidth(112) = 500 'p
            VetWidth(113) = 500 'q
            VetWidth(114) = 389 'r
            VetWidth(115) = 389 's
            VetWidth(116) = 278 't
            VetWidth(117) = 500 'u
            VetWidth(118) = 444 'v
            VetWidth(119) = 667 'w
            VetWidth(120) = 444 'x
            VetWidth(121) = 444 'y
            VetWidth(122) = 389 'z
            VetWidth(123) = 400 '{
            VetWidth(124) = 275 '|
            VetWidth(125) = 400 '}
            VetWidth(126) = 541 '~
            VetWidth(161) = 389 'ˇ
            VetWidth(162) = 500 '˘
            VetWidth(163) = 500 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 500 'Ľ
            VetWidth(166) = 500 '¦
            VetWidth(167) = 500 '§
            VetWidth(168) = 500 '¨
            VetWidth(169) = 214 '©
            VetWidth(170) = 556 'Ş
            VetWidth(171) = 500 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 500 '®
            VetWidth(175) = 500 'Ż
            VetWidth(177) = 500 '±
            VetWidth(178) = 500 '˛
            VetWidth(179) = 500 'ł
            VetWidth(180) = 250 '´
            VetWidth(182) = 523 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 333 '¸
            VetWidth(185) = 556
            VetWidth(186) = 556 'ş
            VetWidth(187) = 500 '»
            ' Code 188 is 889 here, the only Times table where it is not 1000.
            VetWidth(188) = 889 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 500
            For DIc = 193 To 207
                VetWidth(DIc) = 333 'A-ą
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            VetWidth(208) = 889 'đ
            VetWidth(225) = 889
            VetWidth(227) = 276
            VetWidth(232) = 556
            VetWidth(233) = 722
            VetWidth(234) = 944
            VetWidth(235) = 310
            VetWidth(241) = 667
            VetWidth(245) = 278
            VetWidth(248) = 278
            VetWidth(249) = 500
            VetWidth(250) = 667
            VetWidth(251) = 500
        ElseIf parNomeFonte = "Times-Roman" Then
            ' Times-Roman example: "Ok" at size 12 gives (722 + 500) × 12 / 1000 = 14.664.
            CAlu = 251
            CAla = Asc(" ")
            ' The double quote (34) varies most at this end of the Times tables: 408 here, 420 in
            ' italic, and 555 in both bold styles.
            VetWidth(32) = 250
            VetWidth(33) = 333
            VetWidth(34) = 408
            VetWidth(35) = 500 '#
            VetWidth(36) = 500 '$
            VetWidth(37) = 833 '%
            VetWidth(38) = 778 '&
            VetWidth(39) = 333 ''
            VetWidth(40) = 333 '(
            VetWidth(41) = 333 ')
            VetWidth(42) = 500 '*
            VetWidth(43) = 564 '+
            VetWidth(44) = 250 ',
            VetWidth(45) = 333 '-
            VetWidth(46) = 250 '.
            VetWidth(47) = 278 '/
            For DIc = 48 To 57 '0 1 2 ... 9
                VetWidth(DIc) = 500
            Next
            VetWidth(58) = 278 ':
            VetWidth(59) = 278 ';
            VetWidth(60) = 564 '<
            VetWidth(61) = 564 '=
            VetWidth(62) = 564 '>
            VetWidth(63) = 444 '?
            VetWidth(64) = 921 '@
            VetWidth(65) = 722 'A
            VetWidth(66) = 667 'B
            VetWidth(67) = 667 'C
            VetWidth(68) = 722 'D
            VetWidth(69) = 611 'E
            VetWidth(70) = 556 'F
            VetWidth(71) = 722 'G
            VetWidth(72) = 722 'H
            VetWidth(73) = 333 'I
            VetWidth(74) = 389 'J
            VetWidth(75) = 722 'K
            VetWidth(76) = 611 'L
            VetWidth(77) = 889 'M
            VetWidth(78) = 722 'N
            VetWidth(79) = 722 'O
            VetWidth(80) = 556 'P
            VetWidth(81) = 722 'Q
            VetWidth(82) = 667 'R
            VetWidth(83) = 556 'S
            VetWidth(84) = 611 'T
            VetWidth(85) = 722 'U
            VetWidth(86) = 722 'V
            VetWidth(87) = 944 'W
            VetWidth(88) = 722 'X
            VetWidth(89) = 722 'Y
            VetWidth(90) = 611 'Z
            VetWidth(91) = 333 '[
            VetWidth(92) = 278 '\
            VetWidth(93) = 333 ']
            VetWidth(94) = 469 '^
            VetWidth(95) = 500 '_
            VetWidth(96) = 333 '`
            ' Lowercase "a" is 444 here but 500 in the other three Times tables, so the same word
            ' measures differently per style.
            VetWidth(97) = 444 'a
            VetWidth(98) = 500 'b
            VetWidth(99) = 444 'c
            VetWidth(100) = 500 'd
            VetWidth(101) = 444 'e
            VetWidth(102) = 333 'f
            VetWidth(103) = 500 'g
            VetWidth(104) = 500 'h
            VetWidth(105) = 278 'i
            VetWidth(106) = 278 'j
            VetWidth(107) = 500 'k
            VetWidth(108) = 278 'l
            VetWidth(109) = 778 'm
            VetWidth(110) = 500 'n
            VetWidth(111) = 500 'o
            VetWidth(112) = 500 'p
            VetWidth(113) = 500 'q
            VetWidth(114) = 333 'r
            VetWidth(115) = 389 's
            VetWidth(116) = 278 't
            VetWidth(117) = 500 'u
            VetWidth(118) = 500 'v
            VetWidth(119) = 722 'w
            VetWidth(120) = 500 'x
            VetWidth(121) = 500 'y
            VetWidth(122) = 444 'z
            VetWidth(123) = 480 '{
            VetWidth(124) = 200 '|
            VetWidth(125) = 480 '}
            VetWidth(126) = 541 '~
            VetWidth(161) = 333 'ˇ
            VetWidth(162) = 500 '˘
            VetWidth(163) = 500 'Ł
            VetWidth(164) = 167 '¤
            VetWidth(165) = 500 'Ľ
            VetWidth(166) = 500 '¦
            VetWidth(167) = 500 '§
            VetWidth(168) = 500 '¨
            VetWidth(169) = 180 '©
            VetWidth(170) = 444 'Ş
            VetWidth(171) = 500 '«
            VetWidth(172) = 333 '¬
            VetWidth(173) = 333
            VetWidth(174) = 556 '®
            VetWidth(175) = 556 'Ż
            VetWidth(177) = 500 '±
            VetWidth(178) = 500 '˛
            VetWidth(179) = 500 'ł
            VetWidth(180) = 250 '´
            VetWidth(182) = 453 '¶
            VetWidth(183) = 350 '·
            VetWidth(184) = 333 '¸
            VetWidth(185) = 444
            VetWidth(186) = 444 'ş
            VetWidth(187) = 500 '»
            VetWidth(188) = 1000 'Ľ
            VetWidth(189) = 1000 '˝
            VetWidth(191) = 444
            ' Codes 193–207 take 333 with 201 and 204 cleared, matching the other Times tables.
            For DIc = 193 To 207
                VetWidth(DIc) = 333 'A-ą
                If DIc = 201 Then
                    VetWidth(DIc) = 0
                End If
                If DIc = 204 Then
                    VetWidth(DIc) = 0
                End If
            Next
            ' Final block for Times-Roman: 208 plus the selected 225–251 codes; the others remain
            ' 0.
            VetWidth(208) = 1000 'đ
            VetWidth(225) = 889
            VetWidth(227) = 276
            VetWidth(232) = 611
            VetWidth(233) = 722
            VetWidth(234) = 889
            VetWidth(235) = 310
            VetWidth(241) = 667
            VetWidth(245) = 278
            VetWidth(248) = 278
            VetWidth(249) = 500
            VetWidth(250) = 722
            VetWidth(251) = 500
        ElseIf parNomeFonte = "ZapfDingbats" Then
            ' ZapfDingbats is the one font whose upper bound is 254, so codes 252–254 survive the
            ' clamp here. Example: "x" (code 120) is only 138 wide, so ten of them at size 10
            ' measure 13.8.
            CAlu = 254
            CAla = Asc(" ")
            ' Codes 32–126 each get their own explicit width; there is no shared digit width,
            ' because each digit code has a separate value.
            VetWidth(32) = 278
            VetWidth(33) = 974 '!
            VetWidth(34) = 961
            VetWidth(35) = 974 '#
            VetWidth(36) = 980 '$
            VetWidth(37) = 719 '%
            VetWidth(38) = 789 '&
            VetWidth(39) = 790 ''
            VetWidth(40) = 791 '(
            VetWidth(41) = 690 ')
            VetWidth(42) = 960 '*
            VetWidth(43) = 939 '+
            VetWidth(44) = 549 ',
            VetWidth(45) = 855 '-
            VetWidth(46) = 911 '.
            VetWidth(47) = 933 '/
            VetWidth(48) = 911 '0
            VetWidth(49) = 945 '1
            VetWidth(50) = 974 '2
            VetWidth(51) = 755 '3
            VetWidth(52) = 846 '4
            VetWidth(53) = 762 '5
            VetWidth(54) = 761 '6
            VetWidth(55) = 571 '7
            VetWidth(56) = 677 '8
            VetWidth(57) = 763 '9
            VetWidth(58) = 760 ':
            VetWidth(59) = 759 ';
            VetWidth(60) = 754 '<
            VetWidth(61) = 494 '=
            VetWidth(62) = 552 '>
            VetWidth(63) = 537 '?
            VetWidth(64) = 577 '@
            VetWidth(65) = 692 'A
            VetWidth(66) = 786 'B
            VetWidth(67) = 788 'C
            VetWidth(68) = 788 'D
            VetWidth(69) = 790 'E
            VetWidth(70) = 793 'F
            VetWidth(71) = 794 'G
            VetWidth(72) = 816 'H
            VetWidth(73) = 823 'I
            VetWidth(74) = 789 'J
            VetWidth(75) = 841 'K
            VetWidth(76) = 823 'L
            VetWidth(77) = 833 'M
            VetWidth(78) = 816 'N
            VetWidth(79) = 831 'O
            VetWidth(80) = 923 'P
            VetWidth(81) = 744 'Q
            VetWidth(82) = 723 'R
            VetWidth(83) = 749 'S
            VetWidth(84) = 790 'T
            VetWidth(85) = 792 'U
            VetWidth(86) = 695 'V
            VetWidth(87) = 776 'W
            VetWidth(88) = 768 'X
            VetWidth(89) = 792 'Y
            VetWidth(90) = 759 'Z
            VetWidth(91) = 707 '[
            VetWidth(92) = 708 '\
            VetWidth(93) = 682 ']
            VetWidth(94) = 701 '^
            VetWidth(95) = 826 '_
            VetWidth(96) = 815 '`
            VetWidth(97) = 789 'a
            VetWidth(98) = 789 'b
            VetWidth(99) = 707 'c
            VetWidth(100) = 687 'd
            VetWidth(101) = 696 'e
            VetWidth(102) = 689 'f
            VetWidth(103) = 786 'g
            VetWidth(104) = 787 'h
            VetWidth(105) = 713 'i
            VetWidth(106) = 791 'j
            VetWidth(107) = 785 'k
            VetWidth(108) = 791 'l
            VetWidth(109) = 873 'm
            VetWidth(110) = 761 'n
            VetWidth(111) = 762 'o
            VetWidth(112) = 762 'p
            VetWidth(113) = 759 'q
            VetWidth(114) = 759 'r
            VetWidth(115) = 892 's
            VetWidth(116) = 892 't
            VetWidth(117) = 788 'u
            VetWidth(118) = 784 'v
            VetWidth(119) = 438 'w
            VetWidth(120) = 138 'x
            VetWidth(121) = 277 'y
            VetWidth(122) = 415 'z
            VetWidth(123) = 392 '{
            VetWidth(124) = 392 '|
            VetWidth(125) = 668 '}
            VetWidth(126) = 668 '~
            ' Codes 128–141 are set only in this branch, in pairs of equal width; 127 and 142–160
            ' stay 0.
            VetWidth(128) = 390
            VetWidth(129) = 390
            VetWidth(130) = 317
            VetWidth(131) = 317
            VetWidth(132) = 276
            VetWidth(133) = 276
            VetWidth(134) = 509
            VetWidth(135) = 509
            VetWidth(136) = 410
            VetWidth(137) = 410
            VetWidth(138) = 234
            VetWidth(139) = 234
            VetWidth(140) = 334
            VetWidth(141) = 334
            VetWidth(161) = 732 'ˇ
            VetWidth(162) = 544 '¢
            VetWidth(163) = 544 'Ł
            VetWidth(164) = 910 '¤
            VetWidth(165) = 667 'Ľ
            VetWidth(166) = 760 '¦
            VetWidth(167) = 760 '§
            VetWidth(168) = 776 '¨
            VetWidth(169) = 595 '©
            VetWidth(170) = 694 'Ş
            VetWidth(171) = 626 '«
            ' Codes 172 through 211 all take 788 before the individual assignments resume at 212.
            For DIc = 172 To 211
                VetWidth(DIc) = 788
            Next
            VetWidth(212) = 894 'Ô
            VetWidth(213) = 838 'Ő
            VetWidth(214) = 1016 'Ö
            VetWidth(215) = 458 '*
            VetWidth(216) = 748 'Ř
            VetWidth(217) = 924 'Ů
            VetWidth(218) = 748 'Ú
            VetWidth(219) = 918 'Ű
            VetWidth(220) = 927 'Ü
            VetWidth(221) = 928 'ý
            VetWidth(222) = 928 'Ţ
            VetWidth(223) = 834 'ß
            VetWidth(224) = 873 'ŕ
            VetWidth(225) = 828 'á
            VetWidth(226) = 924 'â
            VetWidth(227) = 924 'ă
            VetWidth(228) = 917 'ä
            VetWidth(229) = 930 'ĺ
            VetWidth(230) = 931 'ć
            VetWidth(231) = 463 'ç
            VetWidth(232) = 883 'č
            VetWidth(233) = 836 'é
            VetWidth(234) = 836 'ę
            VetWidth(235) = 867 'ë
            VetWidth(236) = 867 'ě
            VetWidth(237) = 696 'í
            VetWidth(238) = 696 'î
            VetWidth(239) = 874 'ď
            ' Code 240 is skipped, so it stays 0 even in this branch, which covers the most codes
            ' of any font here.
            VetWidth(241) = 874 'ń
            VetWidth(242) = 760 'ň
            VetWidth(243) = 946 'ó
            VetWidth(244) = 771 'ô
            VetWidth(245) = 865 'ő
            VetWidth(246) = 771 'ö
            VetWidth(247) = 888 '÷
            VetWidth(248) = 967 'ř
            VetWidth(249) = 888 'ů
            VetWidth(250) = 831 'ú
            VetWidth(251) = 873 'ű
            VetWidth(252) = 927 'ü
            VetWidth(253) = 970 'ý
            VetWidth(254) = 918 'ţ
        End If

        ' Clamp pass: whatever a branch wrote, codes below CAla or above CAlu end at 0. It starts
        ' at 1, leaving index 0 untouched, and no branch assigns index 0. For an unrecognised font
        ' CAla and CAlu are both 0, so the second test zeroes every index from 1 to 255.
        For DIc = 1 To 255
            ' With CAla = 32 this clears 1–31. No branch writes there, so for recognised fonts
            ' this test changes nothing but still holds the lower bound.
            If DIc < CAla Then
                VetWidth(DIc) = 0
            End If
            ' With CAlu = 251 this clears 252–255, which removes Symbol's 252–254 entries. With
            ' 254, for ZapfDingbats, it clears only 255.
            If DIc > CAlu Then
                VetWidth(DIc) = 0
            End If
        Next
        ' CarW accumulates the width in thousandths of the size as a whole number; the largest
        ' entry in any table is 1042, so each character adds at most that.
        Dim CarW As Integer
        ' Reset before summing; starting at 0 also makes the result 0 when the loop body never
        ' runs.
        CarW = 0
        ' DIc walks character positions from 1 to the length given by VB6Methods.Len6, matching
        ' the 1-based Mid call below.
        For DIc = 1 To VB6Methods.Len6(parTexto)
            ' Asc gives the character's code in the current ANSI code page, so the table entry
            ' used depends on that code page. The code has to fall in 0–255 to index VetWidth; a
            ' code in range that the font never assigned adds 0.
            Inc = Asc(Mid(parTexto, DIc, 1))
            ' Int leaves the Short width unchanged because every entry is already whole; the sum
            ' is widened into the Integer total.
            CarW = CarW + Int(VetWidth(Inc))
        Next
        ' Scales thousandths to size units. For example, 944 thousandths at parTamanho 10 gives
        ' 944 × 10 / 1000 = 9.44, kept as a fraction because the product is Double. With the
        ' default parTamanho of 0 the result is always 0, so callers must pass a size.
        LarguraString = CarW * parTamanho / 1000

    End Function


End Class
