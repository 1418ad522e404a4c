' The VB6 run-time's type library (VBRUN): the enumerations that the migrated forms and controls name, with VB6's values.
' As in VB6, where the library's constants are global, the module makes them reachable without qualification; the
' constants that Visual Basic .NET already has (vbCancel, vbNormal ...) are left to it.

Public Module VBRUN

    ''' <summary>
    ''' Several names here share the value 1, so Enum.ToString or a debugger may show any of them
    ''' for a top-aligned value; compare values, not names.
    ''' </summary>
    Public Enum AlignConstants
        vbAlignNone = 0
        vbAlignTop = 1
        vbAlignBottom = 2
        vbAlignLeft = 3
        vbAlignRight = 4
        ' Other spellings that the designer files use.
        AlignTop = 1
        Align_Top = 1
        VB6vbAlignTop = 1
    End Enum

    Public Enum AlignmentConstants
        vbLeftJustify = 0
        vbRightJustify = 1
        vbCenter = 2
    End Enum

    Public Enum ApplicationStartConstants
        vbSModeStandalone = 0
        vbSModeAutomation = 1
    End Enum

    Public Enum BorderStyleConstants
        vbTransparent = 0
        vbBSSolid = 1
    End Enum

    Public Enum ButtonConstants
        vbButtonStandard = 0
        vbButtonGraphical = 1
    End Enum

    ''' <summary>
    ''' A check box value of 2 is the grayed third state; all three numbers match CheckState
    ''' (Unchecked 0, Checked 1, Indeterminate 2).
    ''' </summary>
    Public Enum CheckBoxConstants
        vbUnchecked = 0
        vbChecked = 1
        vbGrayed = 2
    End Enum

    ''' <summary>
    ''' Colors keep red in the low byte and blue in the third, so vbRed is &amp;HFF and vbBlue
    ''' &amp;HFF0000, the reverse of the byte order Color.ToArgb uses; ColorTranslator.FromOle reads
    ''' this layout.
    ''' </summary>
    Public Enum ColorConstants
        vbBlack = &H0
        vbRed = &HFF
        vbBlue = &HFF0000
        vbWhite = &HFFFFFF
    End Enum

    Public Enum SystemColorConstants
        ''' <summary>
        ''' These literals have the top bit set, so as Integer members they are negative
        ''' (&amp;H80000010 is -2147483632), and a test such as value &gt; 0 separates them from the
        ''' plain colors above.
        ''' </summary>
        vbButtonShadow = &H80000010
        vb3DHighlight = &H80000014
    End Enum

    Public Enum ComboBoxConstants
        vbComboDropdown = 0
        vbComboSimple = 1
        vbComboDropdownList = 2
    End Enum

    Public Enum DataBOFconstants
        vbBOFActionMoveFirst = 0
        vbBOFActionBOF = 1
    End Enum

    Public Enum DataEOFConstants
        vbEOFActionMoveLast = 0
        vbEOFActionEOF = 1
        vbEOFActionAddNew = 2
    End Enum

    Public Enum DragConstants
        ''' <summary>
        ''' With no bare vbCancel in this module, code that means the drag action must write
        ''' DragConstants.vbCancel.
        ''' </summary>
        vbCancel = 0
        vbBeginDrag = 1
        vbEndDrag = 2
    End Enum

    Public Enum DragModeConstants
        vbManual = 0
        vbAutomatic = 1
    End Enum

    ''' <summary>
    ''' The members are not in value order (13 comes before 11); Enum.GetValues returns them sorted
    ''' by value: 1, 2, 11, 13.
    ''' </summary>
    Public Enum DrawModeConstants
        vbBlackness = 1
        vbNotMergePen = 2
        vbCopyPen = 13
        vbNop = 11
    End Enum

    Public Enum DrawStyleConstants
        vbSolid = 0
        vbDash = 1
        vbDot = 2
        vbDashDot = 3
        vbDashDotDot = 4
        vbInvisible = 5
        vbInsideSolid = 6
    End Enum

    Public Enum FillStyleConstants
        vbFSSolid = 0
        vbFSTransparent = 1
        vb6FSSolid = 0
        VB6vbFSSolid = 0
    End Enum

    Public Enum FormBorderStyleConstants
        vbBSNone = 0
        vbFixedSingle = 1
        vbSizable = 2
        ''' <summary>
        ''' Five names in this enum stand for 3, so a Select Case with separate cases for two of
        ''' them, say vbFixedDouble and vbFixedDialog, only ever reaches the first.
        ''' </summary>
        vbFixedDouble = 3
        vbFixedDialog = 3
        vbFixedToolWindow = 4
        vbSizableToolWindow = 5
        vbBSDialog = 3
        FixedSingle = 1
        VB6FixedSingle = 1
        FixedDialog = 3
        fbsFixedDialog = 3
    End Enum

    Public Enum FormShowConstants
        vbModeless = 0
        vbModal = 1
        Modeless = 0
    End Enum

    ''' <summary>The options of the graphic methods Line, Circle and PSet: Step on the first or second point, B and BF.</summary>
    <Flags>
    Public Enum GraphicsOptions
        ''' <summary>
        ''' None and Absolute are both 0, so HasFlag(Absolute) is True for every value; absolute
        ''' coordinates show only as Relative and RelativeEnd both being clear.
        ''' </summary>
        None = 0
        Absolute = 0
        Relative = 1
        RelativeEnd = 2
        BoxOutline = 4
        BoxFilled = 8
        ''' <summary>
        ''' Box and BF repeat BoxOutline and BoxFilled; options combine by Or, so Step on the first
        ''' point with BF is 1 Or 8 = 9, and both Steps with B is 1 Or 2 Or 4 = 7.
        ''' </summary>
        Box = 4
        BF = 8
    End Enum

    ''' <summary>
    ''' The codes are the Windows virtual-key codes, the same numbers as System.Windows.Forms.Keys
    ''' (vbKeyReturn = 13 = Keys.Return), so KeyEventArgs.KeyCode compares after CInt; letters use
    ''' their upper-case character codes, as &amp;H4A for J.
    ''' </summary>
    Public Enum KeyCodeConstants
        vbKeyReturn = &HD
        vbKeyEscape = &H1B
        vbKeyPageUp = &H21
        vbKeyPageDown = &H22
        vbKeyEnd = &H23
        vbKeyHome = &H24
        vbKeyLeft = &H25
        vbKeyUp = &H26
        vbKeyRight = &H27
        vbKeyDown = &H28
        vbKeyInsert = &H2D
        vbKeyDelete = &H2E
        vbKeyJ = &H4A
        vbKeyF3 = &H72
        vbKeyF12 = &H7B
    End Enum

    Public Enum ShiftConstants
        ''' <summary>
        ''' Bits of the VB6 Shift argument, combined by Or, so Shift with Ctrl is 3; they are not
        ''' the Keys modifier bits (Keys.Shift is &amp;H10000), which need mapping before a test
        ''' with And.
        ''' </summary>
        vbShiftMask = 1
        vbCtrlMask = 2
        vbAltMask = 4
    End Enum

    Public Enum MenuControlConstants
        ''' <summary>
        ''' PopupMenu flags that combine by Or; left alignment is 0, so it is what remains when no
        ''' alignment bit is set, as in vbPopupMenuRightButton alone, 2.
        ''' </summary>
        vbPopupMenuLeftAlign = 0
        vbPopupMenuRightButton = 2
        vbPopupMenuCenterAlign = 4
        vbPopupMenuRightAlign = 8
    End Enum

    Public Enum MouseButtonConstants
        ''' <summary>
        ''' Bits of the VB6 Button argument, unlike MouseButtons (MouseButtons.Left is
        ''' &amp;H100000), so a .NET button value has to be mapped to 1, 2 or 4 first.
        ''' </summary>
        vbLeftButton = 1
        vbRightButton = 2
        vbMiddleButton = 4
    End Enum

    Public Enum MousePointerConstants
        vbDefault = 0
        ''' <summary>
        ''' Equal to vbDefault, but with no bare constant below, so it has to be written
        ''' MousePointerConstants.vbNormal.
        ''' </summary>
        vbNormal = 0
        vbArrow = 1
        vbCrosshair = 2
        vbIbeam = 3
        vbIconPointer = 4
        vbSizePointer = 5
        vbSizeNESW = 6
        vbSizeNS = 7
        vbSizeNWSE = 8
        vbSizeWE = 9
        vbUpArrow = 10
        vbHourglass = 11
        vbNoDrop = 12
        vbArrowHourglass = 13
        vbArrowQuestion = 14
        vbSizeAll = 15
        ''' <summary>
        ''' vbCustom lies outside the run 0 to 15, so a range check over the built-in pointers
        ''' leaves it out.
        ''' </summary>
        vbCustom = 99
    End Enum

    Public Enum MultiSelectConstants
        vbMultiSelectNone = 0
        vbMultiSelectSimple = 1
        vbMultiSelectExtended = 2
        vbMultiSimple = 1
    End Enum

    Public Enum OLEDragConstants
        vbOLEDragManual = 0
        vbOLEDragAutomatic = 1
    End Enum

    Public Enum OLEDropConstants
        vbOLEDropNone = 0
        vbOLEDropManual = 1
        vbOLEDropAutomatic = 2
    End Enum

    Public Enum PrinterObjectConstants
        ''' <summary>
        ''' Orientation (vbPROR) and duplex (vbPRDP) share this enum and the values 1 and 2, so a
        ''' number alone does not say which setting it belongs to.
        ''' </summary>
        vbPRORPortrait = 1
        vbPRORLandscape = 2
        vbPRDPSimplex = 1
        vbPRDPHorizontal = 2
        vbPRDPVertical = 3
    End Enum

    Public Enum QueryUnloadConstants
        vbFormControlMenu = 0
        vbFormCode = 1
        vbAppWindows = 2
        vbAppTaskManager = 3
        vbFormMDIForm = 4
        vbFormOwner = 5
    End Enum

    Public Enum RasterOpConstants
        vbSrcAnd = &H8800C6
        vbSrcCopy = &HCC0020
    End Enum

    Public Enum ScaleModeConstants
        vbUser = 0
        vbTwips = 1
        vbPoints = 2
        vbPixels = 3
        vbCharacters = 4
        vbInches = 5
        vbMillimeters = 6
        vbCentimeters = 7
        vbHimetric = 8
    End Enum

    Public Enum ScrollBarConstants
        vbSBNone = 0
        vbHorizontal = 1
        vbVertical = 2
        ''' <summary>
        ''' vbBoth is vbHorizontal Or vbVertical (1 Or 2 = 3), so And with 1 or 2 tests each bar,
        ''' though the enum has no Flags attribute.
        ''' </summary>
        vbBoth = 3
    End Enum

    Public Enum ShapeConstants
        vbShapeRectangle = 0
        vbShapeSquare = 1
        vbShapeOval = 2
        vbShapeCircle = 3
        vbShapeRoundedRectangle = 4
        vbShapeRoundedSquare = 5
    End Enum

    Public Enum StartUpPositionConstants
        vbStartUpManual = 0
        vbStartUpOwner = 1
        vbStartUpScreen = 2
        vbStartUpWindowsDefault = 3
        ''' <summary>
        ''' vbManual and Manual repeat vbStartUpManual; vbManual is also a DragModeConstants member
        ''' and has no bare constant below, so each use has to name its enum.
        ''' </summary>
        vbManual = 0
        Manual = 0
    End Enum

    Public Enum TreeRelationshipConstants
        tvwFirst = 0
        tvwLast = 1
        tvwNext = 2
        tvwPrevious = 3
        tvwChild = 4
    End Enum

    ''' <summary>
    ''' Enum members need their enum's name; these constants give a chosen subset bare names. Being
    ''' typed as their enum, vbChecked passes to a CheckBoxConstants parameter without conversion,
    ''' while any member not listed still needs qualifying.
    ''' </summary>
    Public Const vbDefault As MousePointerConstants = MousePointerConstants.vbDefault
    Public Const vbArrow As MousePointerConstants = MousePointerConstants.vbArrow
    Public Const vbHourglass As MousePointerConstants = MousePointerConstants.vbHourglass
    Public Const vbSizeWE As MousePointerConstants = MousePointerConstants.vbSizeWE
    Public Const vbUnchecked As CheckBoxConstants = CheckBoxConstants.vbUnchecked
    Public Const vbChecked As CheckBoxConstants = CheckBoxConstants.vbChecked
    Public Const vbGrayed As CheckBoxConstants = CheckBoxConstants.vbGrayed
    Public Const vbTwips As ScaleModeConstants = ScaleModeConstants.vbTwips
    Public Const vbPixels As ScaleModeConstants = ScaleModeConstants.vbPixels
    Public Const vbMillimeters As ScaleModeConstants = ScaleModeConstants.vbMillimeters
    Public Const vbCentimeters As ScaleModeConstants = ScaleModeConstants.vbCentimeters
    Public Const vbModal As FormShowConstants = FormShowConstants.vbModal
    Public Const vbModeless As FormShowConstants = FormShowConstants.vbModeless
    Public Const vbAlignTop As AlignConstants = AlignConstants.vbAlignTop
    Public Const vbAlignBottom As AlignConstants = AlignConstants.vbAlignBottom
    ''' <summary>
    ''' Only the left and right buttons get bare names; the middle button is reachable only as
    ''' MouseButtonConstants.vbMiddleButton.
    ''' </summary>
    Public Const vbLeftButton As MouseButtonConstants = MouseButtonConstants.vbLeftButton
    Public Const vbRightButton As MouseButtonConstants = MouseButtonConstants.vbRightButton
    ''' <summary>
    ''' vbAltMask has no bare name and needs ShiftConstants.vbAltMask.
    ''' </summary>
    Public Const vbShiftMask As ShiftConstants = ShiftConstants.vbShiftMask
    Public Const vbCtrlMask As ShiftConstants = ShiftConstants.vbCtrlMask
    Public Const vbFormControlMenu As QueryUnloadConstants = QueryUnloadConstants.vbFormControlMenu
    Public Const vbFormCode As QueryUnloadConstants = QueryUnloadConstants.vbFormCode
    ''' <summary>
    ''' Each of the fifteen KeyCodeConstants members has a bare name from here on.
    ''' </summary>
    Public Const vbKeyReturn As KeyCodeConstants = KeyCodeConstants.vbKeyReturn
    Public Const vbKeyEscape As KeyCodeConstants = KeyCodeConstants.vbKeyEscape
    Public Const vbKeyPageUp As KeyCodeConstants = KeyCodeConstants.vbKeyPageUp
    Public Const vbKeyPageDown As KeyCodeConstants = KeyCodeConstants.vbKeyPageDown
    Public Const vbKeyEnd As KeyCodeConstants = KeyCodeConstants.vbKeyEnd
    Public Const vbKeyHome As KeyCodeConstants = KeyCodeConstants.vbKeyHome
    Public Const vbKeyLeft As KeyCodeConstants = KeyCodeConstants.vbKeyLeft
    Public Const vbKeyUp As KeyCodeConstants = KeyCodeConstants.vbKeyUp
    Public Const vbKeyRight As KeyCodeConstants = KeyCodeConstants.vbKeyRight
    Public Const vbKeyDown As KeyCodeConstants = KeyCodeConstants.vbKeyDown
    Public Const vbKeyInsert As KeyCodeConstants = KeyCodeConstants.vbKeyInsert
    Public Const vbKeyDelete As KeyCodeConstants = KeyCodeConstants.vbKeyDelete
    Public Const vbKeyJ As KeyCodeConstants = KeyCodeConstants.vbKeyJ
    Public Const vbKeyF3 As KeyCodeConstants = KeyCodeConstants.vbKeyF3
    Public Const vbKeyF12 As KeyCodeConstants = KeyCodeConstants.vbKeyF12

End Module
