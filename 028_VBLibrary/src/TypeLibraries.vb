' Enumerations of the ActiveX libraries that the migrated forms used (Threed, MSComDlg, MSComctlLib, MSWinsockLib,
' Scripting, ActiveTransition, MSFlexGridLib): the members that the code names, with the libraries' values.
Namespace Threed

    ''' <summary>
    ''' Values 0 to 8 form a grid: the horizontal side times 3 (left 0, right 3, center 6) plus the
    ''' vertical position (top 0, middle 1, bottom 2), so ssRightBottom is 3 + 2 = 5. Values 9 to 12
    ''' are positions relative to the caption.
    ''' </summary>
    Public Enum Constants_Alignment
        ssLeftTop = 0
        ssLeftMiddle = 1
        ssLeftBottom = 2
        ssRightTop = 3
        ssRightMiddle = 4
        ssRightBottom = 5
        ssCenterTop = 6
        ssCenterMiddle = 7
        ssCenterBottom = 8
        ssLeftOfCaption = 9
        ssRightOfCaption = 10
        ssTopOfCaption = 11
        ssBottomOfCaption = 12
        ' Other spellings that the designer files use.
        TopLeft = 0
        ''' <summary>
        ''' Members that share a value are one value at run time. Turned back into a name by
        ''' ToString, 7 may come out as ssCenterMiddle, MiddleCenter or vbCenter, so compare values,
        ''' not names.
        ''' </summary>
        MiddleCenter = 7
        vbCenter = 7
    End Enum

    ''' <summary>Numerically equal to VBRUN.AlignmentConstants (the check box sits left or right of the caption).</summary>
    Public Enum Constants_AlignTo
        ssLeftJustify = 0
        ssRightJustify = 1
    End Enum

    Public Enum Constants_AlignFrameText
        ssTopLeft = 0
        ssTopRight = 1
        ssTopCenter = 2
    End Enum

    Public Enum Constants_AutoSizeButton
        ssNoneAutoSizeButton = 0
        ssAutoSizeButtonToPicture = 1
        ssAutoSizePictureToButton = 2
    End Enum

    ''' <summary>Numerically equal to VB6BackStyleConstants.</summary>
    Public Enum Constants_BackStyle
        ssTransparent = 0
        ssOpaque = 1
        ''' <summary>
        ''' More aliases: BackTransparent equals ssTransparent, and vbSolid equals ssOpaque.
        ''' </summary>
        BackTransparent = 0
        vbSolid = 1
    End Enum

    Public Enum Constants_Bevel
        ssNoneBevel = 0
        ssInsetBevel = 1
        ssRaisedBevel = 2
    End Enum

    Public Enum Constants_ButtonStyle
        ssFollowOS = 0
        ssStandard = 1
    End Enum

    ''' <summary>
    ''' ssStandard is 0 here but 1 in Constants_ButtonStyle, so the name must be qualified by its
    ''' enum.
    ''' </summary>
    Public Enum Constants_CaptionStyle
        ssStandard = 0
        ssWrapped = 1
    End Enum

    Public Enum Constants_FloodFillStyle
        ssSolid = 0
    End Enum

    Public Enum Constants_FloodType
        ssFloodNone = 0
        ssLeftToRight = 1
        ssRightToLeft = 2
        ssTopToBottom = 3
        ssBottomToTop = 4
        ssWideningCircle = 5
        ''' <summary>
        ''' NoFlood and vb3DNone are other names for 0, the value of ssFloodNone.
        ''' </summary>
        NoFlood = 0
        vb3DNone = 0
    End Enum

    Public Enum Constants_Font3D
        ssNoneFont3D = 0
    End Enum

    Public Enum Constants_MarqueeDirection
        ssMDRightToLeft = 0
    End Enum

    Public Enum Constants_MarqueeStyle
        ssNoneMarquee = 0
    End Enum

    Public Enum Constants_PictureAlignment
        ssPALeftOfCaption = 0
        ssPARightOfCaption = 1
        ssPAJustify = 2
    End Enum

    Public Enum Constants_PictureBackgroundStyle
        ssCentered = 0
        ssTiled = 1
        ssStretched = 2
        ssStretchedHiRes = 3
        ''' <summary>
        ''' VB6ThreedPictureBackgroundTile equals ssTiled. The other two aliases equal ssCentered,
        ''' so a stored 0 doesn't show which of the three was meant.
        ''' </summary>
        VB6ThreedPictureBackgroundTile = 1
        PictureBackgroundStyleMaskedOnPictureBackground = 0
        PictureBackgroundTransparent = 0
    End Enum

    Public Enum Constants_PictureDnChange
        ssNoChange = 0
    End Enum

    Public Enum Constants_ShadowColor
        ssDarkGrey = 0
        ssBlack = 1
    End Enum

    Public Enum Constants_ShadowStyle
        ssInsetShadow = 0
        ssRaisedShadow = 1
    End Enum

    Public Enum Constants_ShapeSize
        ssControlToShape = 0
    End Enum

End Namespace

Namespace MSComDlg

    ''' <summary>
    ''' Starts at 1, so a field of this type left at 0 holds no named action.
    ''' </summary>
    Public Enum DialogActionConstants
        cdlOFNOpenAction = 1
        cdlOFNSaveAction = 2
        cdlColorAction = 3
        cdlFontAction = 4
        cdlPrinterAction = 5
        cdlHelpAction = 6
    End Enum

    ''' <summary>
    ''' Each member is a single bit, so members combine with Or and are tested with And; for example
    ''' cdlOFNHideReadOnly Or cdlOFNFileMustExist is &amp;H4 Or &amp;H1000 = &amp;H1004.
    ''' </summary>
    Public Enum FileDialogFlagsConstants
        cdlOFNReadOnly = &H1
        cdlOFNOverwritePrompt = &H2
        cdlOFNHideReadOnly = &H4
        cdlOFNNoChangeDir = &H8
        cdlOFNShowHelp = &H10
        cdlOFNAllowMultiselect = &H200
        cdlOFNExtensionDifferent = &H400
        cdlOFNPathMustExist = &H800
        cdlOFNFileMustExist = &H1000
        cdlOFNCreatePrompt = &H2000
        cdlOFNExplorer = &H80000
    End Enum

    ''' <summary>The remaining file flags and the color dialog's flags.</summary>
    Public Enum FileDialogFlagsConstants2
        cdlCCRGBInit = &H1
        cdlCCFullOpen = &H2
        cdlCCPreventFullOpen = &H4
        cdlCCShowHelp = &H8
        cdlOFNNoValidate = &H100
        cdlOFNNoReadOnlyReturn = &H8000
        cdlOFNNoDereferenceLinks = &H100000
    End Enum

    Public Enum FontDialogFlagsConstants
        cdlCFShowHelp = &H4
        cdlCFEffects = &H100
        cdlCFApply = &H200
        cdlCFNoVectorFonts = &H800
        cdlCFNoSimulations = &H1000
        cdlCFLimitSize = &H2000
        cdlCFFixedPitchOnly = &H4000
        cdlCFForceFontExist = &H10000
        cdlCFNoFaceSel = &H80000
        cdlCFNoStyleSel = &H100000
        cdlCFNoSizeSel = &H200000
    End Enum

    ''' <summary>
    ''' These are not single bits: cdlHelpKey Or cdlHelpCommandHelp is &amp;H101 Or &amp;H102 =
    ''' &amp;H103, which names no member.
    ''' </summary>
    Public Enum HelpCommandConstants
        cdlHelpContext = &H1
        cdlHelpKey = &H101
        cdlHelpCommandHelp = &H102
        cdlHelpPartialKey = &H105
    End Enum

    Public Enum PrinterOrientationConstants
        cdlPortrait = 1
        cdlLandscape = 2
    End Enum

End Namespace

Namespace MSComctlLib

    ''' <summary>
    ''' vbLabelEditManual is another name for tvwManual (1).
    ''' </summary>
    Public Enum LabelEditConstants
        tvwAutomatic = 0
        tvwManual = 1
        vbLabelEditManual = 1
    End Enum

    Public Enum ListColumnAlignmentConstants
        lvwColumnLeft = 0
        lvwColumnRight = 1
        lvwColumnCenter = 2
    End Enum

    Public Enum TreeLineStyleConstants
        tvwTreeLines = 0
        tvwRootLines = 1
    End Enum

    ''' <summary>
    ''' The same names and values as VB6TreeNodeRelationshipConstants. A value moves between the two
    ''' enums only through a conversion via its number; tvwChild, for example, is 4 in both.
    ''' </summary>
    Public Enum TreeRelationshipConstants
        tvwFirst = 0
        tvwLast = 1
        tvwNext = 2
        tvwPrevious = 3
        tvwChild = 4
    End Enum

    Public Enum TreeStyleConstants
        tvwTextOnly = 0
        tvwPictureText = 1
        tvwPlusMinusText = 2
        tvwPlusPictureText = 3
        tvwTreelinesText = 4
        tvwTreelinesPictureText = 5
        tvwTreelinesPlusMinusText = 6
        tvwTreelinesPlusMinusPictureText = 7
    End Enum

    Public Enum ValueConstants
        tbrUnpressed = 0
        tbrPressed = 1
    End Enum

End Namespace

Namespace MSWinsockLib
    ''' <summary>
    ''' TCP is 0, the value that an unassigned field of this type holds.
    ''' </summary>
    Public Enum ProtocolConstants
        sckTCPProtocol = 0
        sckUDPProtocol = 1
    End Enum
End Namespace

Namespace Scripting
    ''' <summary>
    ''' UnknownType is 0, the value that an unassigned field of this type holds.
    ''' </summary>
    Public Enum DriveTypeConst
        UnknownType = 0
        Removable = 1
        Fixed = 2
        Remote = 3
        CDRom = 4
        RamDisk = 5
    End Enum

    ''' <summary>
    ''' ForAppending is 8, not 3; the values 3 to 7 name no mode.
    ''' </summary>
    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum
End Namespace

Namespace ActiveTransition
    Public Enum Constants_TransitionType
        None = 0
    End Enum
End Namespace

Namespace MSFlexGridLib
    Public Enum AlignmentSettings
        flexAlignLeftBottom = 2
    End Enum

    Public Enum HighLightSettings
        flexHighlightNever = 0
        flexHighlightAlways = 1
        flexHighlightWithFocus = 2
    End Enum
End Namespace

Namespace RichTextLib
    ''' <summary>
    ''' rtfBoth is rtfHorizontal Or rtfVertical: 1 Or 2 = 3.
    ''' </summary>
    Public Enum ScrollBarsConstants
        rtfNone = 0
        rtfHorizontal = 1
        rtfVertical = 2
        rtfBoth = 3
    End Enum

    Public Enum BorderStyleConstants
        rtfNoBorder = 0
        rtfFixedSingle = 1
    End Enum
End Namespace

''' <summary>Where a node goes relative to another in Nodes.Add.</summary>
Public Enum VB6TreeNodeRelationshipConstants
    ''' <summary>
    ''' These values match MSComctlLib.TreeRelationshipConstants one for one, from tvwFirst (0) to
    ''' tvwChild (4).
    ''' </summary>
    tvwFirst = 0
    tvwLast = 1
    tvwNext = 2
    tvwPrevious = 3
    tvwChild = 4
End Enum
