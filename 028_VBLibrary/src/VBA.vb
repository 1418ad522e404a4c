''' <summary>
''' vbProperCase is 3, the same bits as vbUpperCase (1) and vbLowerCase (2) together.
''' </summary>
Public Class VBA
    <VB6Object("VBA.VbCalendar")>
    Public Enum VbCalendar
        ''' <summary>
        ''' As 0, vbCalGreg is the default of the enum, so a VbCalendar that is never set reads as
        ''' vbCalGreg.
        ''' </summary>
        vbCalGreg = 0
        vbCalHijri = 1
    End Enum

    ''' <summary>
    ''' Pairs of names share each value, such as vbIMEAlphaSng and vbIMEModeAlpha at 8, so a stored
    ''' value cannot show which name set it.
    ''' </summary>
    <VB6Object("VBA.VbIMEStatus")>
    Public Enum VbIMEStatus
        vbIMEAlphaDbl = 7
        vbIMEAlphaSng = 8
        vbIMEDisable = 3
        vbIMEHiragana = 4
        vbIMEKatakanaDbl = 5
        vbIMEKatakanaSng = 6
        vbIMEModeAlpha = 8
        vbIMEModeAlphaFull = 7
        vbIMEModeDisable = 3
        vbIMEModeHangul = 10
        vbIMEModeHangulFull = 9
        vbIMEModeHiragana = 4
        vbIMEModeKatakana = 5
        vbIMEModeKatakanaHalf = 6
        vbIMEModeNoControl = 0
        vbIMEModeOff = 2
        vbIMEModeOn = 1
        vbIMENoOp = 0
        vbIMEOff = 2
        vbIMEOn = 1
    End Enum


    ''' <summary>
    ''' Each value but vbProperCase is one bit, so values combine with Or: vbUpperCase Or vbWide
    ''' gives 5.
    ''' </summary>
    <VB6Object("VBA.VbStrConv")>
    Public Enum VbStrConv
        vbFromUnicode = &H80
        vbHiragana = &H20
        vbKatakana = &H10
        vbLowerCase = &H2
        vbNarrow = &H8
        vbProperCase = &H3
        vbUnicode = &H40
        vbUpperCase = &H1
        vbWide = &H4
    End Enum

End Class
