' Emulates the VB6 CommonDialog control as a component whose properties hold all dialog state,
' with one Flags bit mask shared by every dialog kind. ShowColor, ShowFont, ShowOpen and ShowSave
' copy that state into a Windows Forms dialog, show it modally through ShowCommonDialog, and copy
' the results back into the same properties only when the user accepts. Open and Save must call
' InitializeFileDialog before display, because it records the current directory. After display,
' ProcessFileResult or EnforceNewDirectory either restores that directory or moves to the chosen
' file's folder. ShowPrinter instead drives a late-bound COM CommonDialog through CallByName, and
' ShowHelp calls HTML Help or WinHelp; setting Action dispatches to one of these by number.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility


<ToolboxBitmap(GetType(OpenFileDialog)), ToolboxItem(True)>
<VB6Object("MSComDlg.CommonDialog", DefaultMember:="Action", IgnoreMembers:="Left|Top|Width|Height")>
Public Class VB6CommonDialog
	'Component is not in VB6 toolbox, so we don't care about EditorBrowsable attribute
	Inherits VB6Component

	Private _CancelError As Boolean 'Get/Set handled below
	Private _Color As Color = Color.Black 'Get/Set handled below
	''' <summary>
	''' Optional dialog supplied by the caller; when it is Nothing, ShowColor builds a fresh
	''' ColorDialog on every call. The other dialog fields below work the same way for their Show
	''' methods.
	''' </summary>
	Private _ColorDialog As ColorDialog 'Get/Set handled below
	Private _Copies As Short = 1
	Private _FilterIndex As Short
	Private _Flags As Integer
	Private _FontBold As Boolean
	Private _FontDialog As FontDialog 'Get/Set handled below
	Private _FontItalic As Boolean
	Private _FontSize As Single = 8.0F
	Private _FontStrikeThru As Boolean
	Private _FontUnderline As Boolean
	Private _FromPage As Short
	Private _HelpCommand As Short
	Private _HelpContext As Integer
	Private _Max As Short
	''' <summary>
	''' Read only by ShowOpen's multiselect path, which truncates the combined file string to this
	''' many characters; zero or a negative value disables truncation.
	''' </summary>
	Private _MaxFileSize As Short = 260S
	Private _Min As Short
	Private _OpenFileDialog As OpenFileDialog 'Get/Set handled below
	Private _Orientation As MSComDlg.PrinterOrientationConstants = MSComDlg.PrinterOrientationConstants.cdlPortrait
	Private _PrintDialog As PrintDialog 'Get/Set handled below
	Private _PrinterDefault As Boolean = True
	Private _SaveFileDialog As SaveFileDialog 'Get/Set handled below
	Private _ToPage As Short
	Private _defaultExt As String = ""
	Private _dialogTitle As String = ""
	Private _fileName As String = ""
	Private _fileTitle As String = "" 'Get/Set handled below
	Private _filter As String = ""
	Private _fontName As String = ""
	''' <summary>
	''' Set only at the end of a completed ShowPrinter call, from the COM dialog's hDC; it is zero
	''' before that.
	''' </summary>
	Private _hDC As Integer
	Private _helpFile As String = ""
	Private _helpKey As String = ""
	Private _initDir As String = ""
	''' <summary>
	''' Recorded by InitializeFileDialog and put back by EnforceNewDirectory when cdlOFNNoChangeDir
	''' is set.
	''' </summary>
	Private _saveCurrDir As String
	''' <summary>
	''' Created on the first ShowPrinter call and reused on later calls; PropertyGet and PropertySet
	''' need it to be non-null.
	''' </summary>
	Private _vb6Dialog As Object 'Either a VB6 CommonDialog object or Nothing

	''' <summary>
	''' Runs after a file dialog is accepted. For example, choosing C:\Data\a.txt without
	''' cdlOFNNoChangeDir makes C:\Data the process current directory. An empty name leaves the
	''' directory alone.
	''' </summary>
	Private Sub EnforceNewDirectory(dirName As String)
		If 0 <> (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNNoChangeDir) Then
			Directory.SetCurrentDirectory(_saveCurrDir)
		ElseIf dirName <> "" Then
			Directory.SetCurrentDirectory(Path.GetDirectoryName(dirName))
		End If
	End Sub

	''' <summary>
	''' Common initialization code for file dialogs
	''' </summary>
	Private Sub InitializeFileDialog([dlg] As FileDialog)
		' FileName pre-fills the dialog's name box, so a name from a previous call is offered
		' again.
		dlg.DefaultExt = DefaultExt
		dlg.Title = DialogTitle
		dlg.FileName = FileName
		dlg.InitialDirectory = InitDir
		If Filter <> "" Then
			Try
				' Worked cases: "Text|*.txt|" is trimmed to "Text|*.txt", which splits into 2
				' parts and stays as it is. "A|*.a|B" splits into 3 parts and becomes
				' "A|*.a|B|*.*".
				Dim fixedFilter As String = Filter
				'trim any trailing |
				If fixedFilter.EndsWith("|") Then fixedFilter = fixedFilter.Substring(0, fixedFilter.Length - 1)
				'permit single-spec filters that ended with | to have |*.*
				'Split is guaranteed to have at least 1 element - empty if string was empty
				If fixedFilter.Split("|"c).Length Mod 2 <> 0 Then fixedFilter &= "|*.*"
				dlg.Filter = fixedFilter 'NOTE: Can throw
				' Because this sits inside the Try, a filter that throws also skips the
				' FilterIndex assignment.
				dlg.FilterIndex = FilterIndex
			Catch
				'do nothing, don't assign the filter - command shouldn't fail
			End Try
		End If
		dlg.ShowHelp = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNShowHelp)
		' These two flags are inverted: links are dereferenced and names validated unless the
		' corresponding "No" bit is set.
		dlg.DereferenceLinks = (Flags And MSComDlg.FileDialogFlagsConstants2.cdlOFNNoDereferenceLinks) = 0
		dlg.ValidateNames = (Flags And MSComDlg.FileDialogFlagsConstants2.cdlOFNNoValidate) = 0
		' Mirrors cdlOFNNoChangeDir. EnforceNewDirectory also restores the saved directory
		' explicitly after the dialog closes.
		dlg.RestoreDirectory = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNNoChangeDir)
		dlg.CheckPathExists = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNPathMustExist)
		dlg.CheckFileExists = (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNFileMustExist) <> 0
		' Cleared before display, so after the call the bit reflects only this dialog's result, as
		' set by ProcessFileResult.
		Flags = Flags And Not MSComDlg.FileDialogFlagsConstants.cdlOFNExtensionDifferent
		' Must be taken before the dialog is shown, because the dialog itself may change the
		' current directory.
		_saveCurrDir = Directory.GetCurrentDirectory
	End Sub

	''' <summary>
	''' Lets an instance be stored in and read back from a VB6Variant, in both directions.
	''' </summary>
	Public Shared Widening Operator CType(obj As VB6CommonDialog) As VB6Variant
		Return VB6Variant.ConvertFromType(Of VB6CommonDialog)(obj)
	End Operator

	Public Shared Widening Operator CType(var As VB6Variant) As VB6CommonDialog
		Return VB6Variant.ConvertToType(Of VB6CommonDialog)(var)
	End Operator

	''' <summary>
	''' Copies a single accepted selection back: FileName gets the full path and FileTitle only the
	''' name part. The multiselect branch of ShowOpen bypasses this method, so FilterIndex and
	''' cdlOFNExtensionDifferent are not updated in that case.
	''' </summary>
	Private Sub ProcessFileResult([dlg] As FileDialog)
		FileName = [dlg].FileName
		_fileTitle = Path.GetFileName([dlg].FileName)
		' Extensions are compared without leading dots and without regard to case. With DefaultExt
		' ".TXT", "report.Txt" leaves the flag clear and "report.log" sets it.
		If DefaultExt.Length > 0 AndAlso Path.GetExtension(FileName).TrimStart("."c).ToLower <> DefaultExt.TrimStart("."c).ToLower Then
			Flags = Flags Or MSComDlg.FileDialogFlagsConstants.cdlOFNExtensionDifferent
		End If
		' With cdlOFNNoReadOnlyReturn set, an existing read-only file is not rejected; its
		' ReadOnly attribute is cleared on disk instead.
		If 0 <> (Flags And MSComDlg.FileDialogFlagsConstants2.cdlOFNNoReadOnlyReturn) AndAlso FileName.Length > 0 AndAlso File.Exists(FileName) Then
			Dim attr As FileAttributes = File.GetAttributes(FileName)
			If 0 <> (attr And FileAttributes.ReadOnly) Then File.SetAttributes(FileName, attr And Not FileAttributes.ReadOnly)
		End If
		FilterIndex = CShort([dlg].FilterIndex)
		' Runs last, after FileName holds the new path.
		EnforceNewDirectory(FileName)
	End Sub

	''' <summary>
	''' Late-bound read from the COM dialog; the returned Object is converted to T with CType.
	''' </summary>
	Private Function PropertyGet(Of T)(propertyName As String) As T
		Return CType(CallByName(_vb6Dialog, propertyName, CallType.Get), T)
	End Function

	Private Sub PropertySet(propertyName As String, value As Object)
		CallByName(_vb6Dialog, propertyName, CallType.Let, value)
	End Sub

	''' <summary>
	''' Designer Reset/ShouldSerialize pair: Color is written to designer code only when it differs
	''' from the black default.
	''' </summary>
	<EditorBrowsable(EditorBrowsableState.Never)>
	Public Sub ResetColor()
		Color = Color.Black
	End Sub

	''' <see cref="ResetColor"/>
	<EditorBrowsable(EditorBrowsableState.Never)>
	Public Function ShouldSerializeColor() As Boolean
		Return Not Color.Equals(Color.Black)
	End Function

	Public Sub ShowColor()
		Dim dlg As ColorDialog = ColorDialog
		If dlg Is Nothing Then dlg = New ColorDialog
		' Each dialog option is mapped from one Flags bit; cdlCCPreventFullOpen is inverted into
		' AllowFullOpen.
		dlg.ShowHelp = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants2.cdlCCShowHelp)
		dlg.AllowFullOpen = 0 = (Flags And MSComDlg.FileDialogFlagsConstants2.cdlCCPreventFullOpen)
		dlg.FullOpen = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants2.cdlCCFullOpen)
		' The current Color is preloaded into the dialog only when cdlCCRGBInit is set; otherwise
		' the dialog keeps its own starting color.
		If 0 <> (Flags And MSComDlg.FileDialogFlagsConstants2.cdlCCRGBInit) Then dlg.Color = Color
		If ShowCommonDialog(dlg) Then Color = dlg.Color
	End Sub

	''' <summary>If the user selects Cancel, return False; raise an exception if the CancelError property is True</summary>
	''' <returns>True if dialog was accepted, False otherwise</returns>
	Private Function ShowCommonDialog([dlg] As CommonDialog) As Boolean
		Dim result As DialogResult
		Try
			' The flag stays set only while the modal dialog is open. The Finally clears it even
			' if ShowDialog throws.
			VB6Support.IsMsgBoxActive = True
			result = [dlg].ShowDialog()
		Finally
			VB6Support.IsMsgBoxActive = False
		End Try
		' Any result other than OK counts as a cancel. The error is raised only when CancelError
		' is True; otherwise the method returns False and the caller leaves its properties
		' unchanged.
		If result <> DialogResult.OK AndAlso CancelError Then Err.Raise(32755, Nothing, "Cancel was selected")
		Return result = DialogResult.OK
	End Function

	Public Sub ShowFont()
		' These flags are rejected before any dialog is created or any property is read.
		If 0 <> (Flags And (MSComDlg.FontDialogFlagsConstants.cdlCFNoFaceSel Or MSComDlg.FontDialogFlagsConstants.cdlCFNoSizeSel Or MSComDlg.FontDialogFlagsConstants.cdlCFNoStyleSel)) Then _
		Throw New NotSupportedException("cdlCFNoFaceSel, cdlCFNoSizeSel, and cdlCFNoStyleSel flags aren't supported")
		Dim dlg As FontDialog = FontDialog
		If dlg Is Nothing Then dlg = New FontDialog
		' Style is combined from the four booleans; for example, FontBold and FontItalic give Bold
		' Or Italic.
		Dim style As FontStyle = FontStyle.Regular
		If FontBold Then style = style Or FontStyle.Bold
		If FontItalic Then style = style Or FontStyle.Italic
		If FontUnderline Then style = style Or FontStyle.Underline
		If FontStrikeThru Then style = style Or FontStyle.Strikeout
		dlg.Font = New Font(FontName, FontSize, style)
		dlg.Color = Color
		dlg.AllowVectorFonts = 0 = (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFNoVectorFonts)
		dlg.AllowSimulations = 0 = (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFNoSimulations)
		dlg.FixedPitchOnly = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFFixedPitchOnly)
		dlg.FontMustExist = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFForceFontExist)
		dlg.ShowApply = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFApply)
		' cdlCFEffects controls both the color picker and the effects checkboxes.
		dlg.ShowColor = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFEffects)
		dlg.ShowEffects = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFEffects)
		dlg.ShowHelp = 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFShowHelp)
		' Limits apply only with cdlCFLimitSize, and a zero Max or Min leaves the dialog's own
		' bound. For example, Min 8 with Max 0 sets only MinSize = 8.
		If 0 <> (Flags And MSComDlg.FontDialogFlagsConstants.cdlCFLimitSize) Then
			If Max <> 0 Then dlg.MaxSize = Max
			If Min <> 0 Then dlg.MinSize = Min
		End If
		If ShowCommonDialog(dlg) Then
			FontName = dlg.Font.Name
			FontSize = dlg.Font.Size
			FontBold = dlg.Font.Bold
			FontItalic = dlg.Font.Italic
			FontUnderline = dlg.Font.Underline
			FontStrikeThru = dlg.Font.Strikeout
			' Color is the same property ShowColor uses, so accepting a font also replaces the
			' color chosen there.
			Color = dlg.Color
		End If
	End Sub

	Public Sub ShowHelp()
		' The owning container is cast to Control and used as the owner for both help systems.
		Dim parentControl As Control = CType(ParentForm, Control)
		' A HelpFile ending in .hlp goes to WinHelp; any other value, including an empty string,
		' goes to HTML Help.
		If UsesHtmlHelp() Then
			'HtmlHelp
			Select Case HelpCommand
				Case MSComDlg.HelpCommandConstants.cdlHelpContext
					Help.ShowHelp(parentControl, HelpFile, HelpNavigator.TopicId, HelpContext)
				Case MSComDlg.HelpCommandConstants.cdlHelpKey
					Help.ShowHelp(parentControl, HelpFile, HelpNavigator.Topic, HelpKey)
				Case MSComDlg.HelpCommandConstants.cdlHelpCommandHelp
					' Shows the HelpKey text as a popup at the fixed point (100,100) rather than
					' opening HelpFile.
					Help.ShowPopup(parentControl, HelpKey, New Point(100, 100))
				Case Else
					' Other cases not supported
					Help.ShowHelpIndex(parentControl, HelpFile)
			End Select
		Else
			'WinHelp
			Select Case HelpCommand
				' Keyword commands pass the HelpKey string; every other command passes the numeric
				' HelpContext. HelpCommand is forwarded unchanged as the WinHelp command.
				Case MSComDlg.HelpCommandConstants.cdlHelpKey,
					MSComDlg.HelpCommandConstants.cdlHelpPartialKey
					APIWrappers.WinHelpShow(parentControl.Handle, HelpCommand, HelpFile, HelpKey)
				Case Else
					APIWrappers.WinHelpShow(parentControl.Handle, HelpCommand, HelpFile, HelpContext)
			End Select
		End If
	End Sub

	Public Sub ShowOpen()
		Dim dlg As OpenFileDialog = OpenFileDialog
		If dlg Is Nothing Then dlg = New OpenFileDialog
		InitializeFileDialog([dlg])
		dlg.Multiselect = (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNAllowMultiselect) <> 0
		dlg.ShowReadOnly = 0 = (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNHideReadOnly)
		dlg.ReadOnlyChecked = 0 <> (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNReadOnly)
		If ShowCommonDialog(dlg) Then
			' A single selection goes through ProcessFileResult and mirrors the read-only checkbox
			' back into the cdlOFNReadOnly bit.
			If Not dlg.Multiselect Then
				ProcessFileResult(dlg)
				If dlg.ReadOnlyChecked Then
					Flags = Flags Or MSComDlg.FileDialogFlagsConstants.cdlOFNReadOnly
				Else
					Flags = Flags And Not MSComDlg.FileDialogFlagsConstants.cdlOFNReadOnly
				End If
			Else
				Dim builder As New StringBuilder
				' Explorer style puts the first full path first, then NUL plus each further name.
				' For example, C:\D\a.txt and C:\D\b.txt give "C:\D\a.txt" + NUL + "b.txt".
				If (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNExplorer) <> 0 Then
					builder.Append(dlg.FileNames(0))
					For fileIndex As Integer = 1 To dlg.FileNames.Length - 1
						builder.Append(ControlChars.NullChar)
						builder.Append(Path.GetFileName(dlg.FileNames(fileIndex)))
					Next fileIndex
				Else
					' The older style uses the directory as returned by
					' APIWrappers.GetShortFileName, ensures a trailing separator, then lists the
					' names separated by spaces, for example "C:\DATA\ A.TXT B.TXT".
					Dim dirName As String = APIWrappers.GetShortFileName(Path.GetDirectoryName(dlg.FileNames(0)))
					builder.Append(dirName)
					If Not dirName.EndsWith(Path.DirectorySeparatorChar) Then builder.Append(Path.DirectorySeparatorChar)
					' The space after the directory is added only for two or more files, so a
					' single file yields a plain path.
					If dlg.FileNames.Length > 1 Then builder.Append(" ")
					builder.Append(Path.GetFileName(APIWrappers.GetShortFileName(dlg.FileNames(0))))
					For fileIndex As Integer = 1 To dlg.FileNames.Length - 1
						builder.Append(" ")
						builder.Append(Path.GetFileName(APIWrappers.GetShortFileName(dlg.FileNames(fileIndex))))
					Next fileIndex
				End If
				FileName = builder.ToString
				' For example, MaxFileSize 10 and a 14-character result keeps only the first 10
				' characters.
				If MaxFileSize > 0 AndAlso MaxFileSize < FileName.Length Then FileName = FileName.Substring(0, MaxFileSize)
				' FileTitle is set only when exactly one file was chosen; otherwise it is emptied.
				If dlg.FileNames.Length = 1 Then
					_fileTitle = Path.GetFileName(dlg.FileNames(0))
				Else
					_fileTitle = ""
				End If
				' The directory follows the first selected file.
				EnforceNewDirectory(dlg.FileNames(0))
			End If
		End If
	End Sub

	Public Sub ShowPrinter()
		' No Windows Forms PrintDialog is used here. A failure to create the COM object becomes an
		' ApplicationException.
		If _vb6Dialog Is Nothing Then
			Try
				'Normally I'd Activator.CreateInstance instead of CreateObject, but CI(Type) throws if there's no default constructor(!?!?)
				_vb6Dialog = CreateObject("MSComDlg.CommonDialog")
			Catch
				Throw New ApplicationException("The Microsoft Common Dialog Control ActiveX control, required for the printer dialogs, is missing.")
			End Try
		End If

		' Every printer-related property is pushed into the COM dialog before it is shown,
		' including CancelError.
		PropertySet("CancelError", CancelError)
		PropertySet("Copies", Copies)
		PropertySet("DialogTitle", DialogTitle)
		PropertySet("Flags", Flags)
		PropertySet("FromPage", FromPage)
		PropertySet("Max", Max)
		PropertySet("Min", Min)
		PropertySet("Orientation", Orientation)
		PropertySet("PrinterDefault", PrinterDefault)
		PropertySet("ToPage", ToPage)

		' Any exception from the COM call is treated as a cancel. Properties are then not read
		' back, and the cancel error is raised again only when CancelError is True.
		Try
			CallByName(_vb6Dialog, "ShowPrinter", CallType.Method)
		Catch
			If CancelError Then Err.Raise(32755, Nothing, "Cancel was selected")
			Exit Sub
		End Try

		' On success every pushed property is read back, because the COM dialog may have changed
		' Flags, the page range, Copies and Orientation. The late-bound hDC is read back as well.
		CancelError = PropertyGet(Of Boolean)("CancelError")
		Copies = PropertyGet(Of Short)("Copies")
		DialogTitle = PropertyGet(Of String)("DialogTitle")
		Flags = PropertyGet(Of Integer)("Flags")
		FromPage = PropertyGet(Of Short)("FromPage")
		Max = PropertyGet(Of Short)("Max")
		Min = PropertyGet(Of Short)("Min")
		Orientation = PropertyGet(Of MSComDlg.PrinterOrientationConstants)("Orientation")
		PrinterDefault = PropertyGet(Of Boolean)("PrinterDefault")
		ToPage = PropertyGet(Of Short)("ToPage")
		_hDC = PropertyGet(Of Integer)("hDC")

		' When PrinterDefault is True, the client printer is switched by name to the system
		' default printer, through a late-bound SetPrinterByName call.
		If PrinterDefault Then
			Dim printerName As String = VB6Utils.GetDefaultPrinterName()
			CallByName(VB6Utils.GetClientPrinter, "SetPrinterByName", CallType.Method, printerName)
		End If
	End Sub

	Public Sub ShowSave()
		Dim dlg As SaveFileDialog = SaveFileDialog
		If dlg Is Nothing Then dlg = New SaveFileDialog
		InitializeFileDialog(dlg)
		' Only the two save-specific prompts are added to the shared file-dialog setup, and
		' ProcessFileResult runs only on OK.
		dlg.CreatePrompt = (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNCreatePrompt) <> 0
		dlg.OverwritePrompt = (Flags And MSComDlg.FileDialogFlagsConstants.cdlOFNOverwritePrompt) <> 0
		If ShowCommonDialog(dlg) Then ProcessFileResult(dlg)
	End Sub

	Private Function UsesHtmlHelp() As Boolean
		Return Not EndsWithAnyOf(HelpFile, ".hlp")
	End Function


	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public WriteOnly Property Action As Integer
		Set(value As Integer)
			' Write-only numeric trigger: each known action constant calls the matching Show
			' method. Any other value goes to VB6Errors.InvalidPropertyValue.
			Select Case value
				Case MSComDlg.DialogActionConstants.cdlOFNOpenAction
					ShowOpen()
				Case MSComDlg.DialogActionConstants.cdlOFNSaveAction
					ShowSave()
				Case MSComDlg.DialogActionConstants.cdlColorAction
					ShowColor()
				Case MSComDlg.DialogActionConstants.cdlFontAction
					ShowFont()
				Case MSComDlg.DialogActionConstants.cdlPrinterAction
					ShowPrinter()
				Case MSComDlg.DialogActionConstants.cdlHelpAction
					ShowHelp()
				Case Else
					VB6Errors.InvalidPropertyValue(Nothing)
			End Select
		End Set
	End Property

	<Category("Behavior"), DefaultValue(False)>
	Public Property CancelError As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _CancelError
		End Get
		Set(value As Boolean)
			_CancelError = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True)>
	Public Property Color As Color
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _Color
		End Get
		Set(value As Color)
			_Color = value
		End Set
	End Property

	Public Property ColorDialog As ColorDialog
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _ColorDialog
		End Get
		Set(value As ColorDialog)
			_ColorDialog = value
		End Set
	End Property

	<Category("Behavior"), DefaultValue(CShort(1)), Localizable(True)>
	Public Property Copies As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _Copies
		End Get
		Set(value As Short)
			_Copies = value
		End Set
	End Property

	<Category("Behavior"), DefaultValue("")>
	Public Property DefaultExt As String
		Get
			Return _defaultExt
		End Get
		Set(value As String)
			' ProcessFileResult compares this value with the chosen file's extension.
			_defaultExt = FixNullString(value)
		End Set
	End Property

	<Category("Appearance"), Localizable(True), DefaultValue("")>
	Public Property DialogTitle As String
		Get
			Return _dialogTitle
		End Get
		Set(value As String)
			_dialogTitle = FixNullString(value)
		End Set
	End Property

	<Category("Behavior"), DefaultValue("")>
	Public Property FileName As String
		Get
			Return _fileName
		End Get
		Set(value As String)
			' After a multiselect Open, this holds the combined directory-and-names string rather
			' than a single path.
			_fileName = FixNullString(value)
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property FileTitle As String
		Get
			' Filled only by the file dialogs. The setter raises the read-only property error and
			' stores nothing.
			Return _fileTitle
		End Get
		<Obsolete> Set(value As String)
			VB6Errors.ReadOnlyProperty(Nothing)
		End Set
	End Property

	<Category("Behavior"), DefaultValue("")>
	Public Property Filter As String
		Get
			Return _filter
		End Get
		Set(value As String)
			' Written as description|pattern pairs; InitializeFileDialog trims a trailing bar and
			' pads an odd count with "|*.*".
			_filter = FixNullString(value)
		End Set
	End Property

	<Category("Behavior"), DefaultValue(CShort(0))>
	Public Property FilterIndex As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FilterIndex
		End Get
		Set(value As Short)
			' Sent to the file dialog before display and written back after a single-file Open or
			' a Save.
			_FilterIndex = value
		End Set
	End Property

	<Category("Behavior"), DefaultValue(0)>
	Public Property Flags As Integer
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _Flags
		End Get
		Set(value As Integer)
			' A single bit mask is read by every Show method. ProcessFileResult and ShowOpen
			' change individual bits, and ShowPrinter replaces the whole value with the one read
			' from the COM dialog.
			_Flags = value
		End Set
	End Property

	<Category("Font"), DefaultValue(False), Localizable(True)>
	Public Property FontBold As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontBold
		End Get
		Set(value As Boolean)
			_FontBold = value
		End Set
	End Property

	Public Property FontDialog As FontDialog
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontDialog
		End Get
		Set(value As FontDialog)
			_FontDialog = value
		End Set
	End Property

	<Category("Font"), DefaultValue(False), Localizable(True)>
	Public Property FontItalic As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontItalic
		End Get
		Set(value As Boolean)
			_FontItalic = value
		End Set
	End Property

	<Category("Font"), Localizable(True), DefaultValue("")>
	Public Property FontName As String
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _fontName
		End Get
		Set(value As String)
			_fontName = FixNullString(value)
		End Set
	End Property

	<Category("Font"), Localizable(True), DefaultValue(8)>
	Public Property FontSize As Single
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontSize
		End Get
		Set(value As Single)
			_FontSize = value
		End Set
	End Property

	<Category("Font"), Localizable(True), DefaultValue(False)>
	Public Property FontStrikeThru As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontStrikeThru
		End Get
		Set(value As Boolean)
			_FontStrikeThru = value
		End Set
	End Property

	<Category("Font"), Localizable(True), DefaultValue(False)>
	Public Property FontUnderline As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FontUnderline
		End Get
		Set(value As Boolean)
			_FontUnderline = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(CShort(0))>
	Public Property FromPage As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _FromPage
		End Get
		Set(value As Short)
			_FromPage = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property hDC As Integer
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			' Zero until a ShowPrinter call completes without cancelling.
			Return _hDC
		End Get
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(CShort(0))>
	Public Property HelpCommand As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _HelpCommand
		End Get
		Set(value As Short)
			' Chooses the branch in ShowHelp; under WinHelp it is also passed through as the raw
			' command.
			_HelpCommand = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(0)>
	Public Property HelpContext As Integer
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _HelpContext
		End Get
		Set(value As Integer)
			_HelpContext = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue("")>
	Public Property HelpFile As String
		Get
			Return _helpFile
		End Get
		Set(value As String)
			_helpFile = FixNullString(value)
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue("")>
	Public Property HelpKey As String
		Get
			Return _helpKey
		End Get
		Set(value As String)
			_helpKey = FixNullString(value)
		End Set
	End Property

	<Category("Behavior"), DefaultValue("")>
	Public Property InitDir As String
		Get
			Return _initDir
		End Get
		Set(value As String)
			_initDir = FixNullString(value)
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(CShort(0))>
	Public Property Max As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _Max
		End Get
		Set(value As Short)
			' Serves both as the font size limit in ShowFont and as a value sent to the printer
			' dialog.
			_Max = value
		End Set
	End Property

	<Category("Behavior"), DefaultValue(CShort(260))>
	Public Property MaxFileSize As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _MaxFileSize
		End Get
		Set(value As Short)
			_MaxFileSize = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(CShort(0))>
	Public Property Min As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _Min
		End Get
		Set(value As Short)
			_Min = value
		End Set
	End Property

	Public Property OpenFileDialog As OpenFileDialog
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _OpenFileDialog
		End Get
		Set(value As OpenFileDialog)
			_OpenFileDialog = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(MSComDlg.PrinterOrientationConstants.cdlPortrait)>
	Public Property Orientation As MSComDlg.PrinterOrientationConstants
		Get
			Return _Orientation
		End Get
		Set(value As MSComDlg.PrinterOrientationConstants)
			_Orientation = value
		End Set
	End Property

	Public Property PrintDialog As PrintDialog
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _PrintDialog
		End Get
		Set(value As PrintDialog)
			_PrintDialog = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(True)>
	Public Property PrinterDefault As Boolean
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _PrinterDefault
		End Get
		Set(value As Boolean)
			_PrinterDefault = value
		End Set
	End Property

	Public Property SaveFileDialog As SaveFileDialog
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _SaveFileDialog
		End Get
		Set(value As SaveFileDialog)
			_SaveFileDialog = value
		End Set
	End Property

	<Category("Behavior"), Localizable(True), DefaultValue(CShort(0))>
	Public Property ToPage As Short
		<Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1044")>
		Get
			Return _ToPage
		End Get
		Set(value As Short)
			_ToPage = value
		End Set
	End Property

End Class
