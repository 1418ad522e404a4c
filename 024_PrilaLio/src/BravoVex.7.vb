' Normalizes what the user typed in txtNormal into the stored m_text according to DataType and
' Mask, and forwards Name, Tag and Visible through ISUControl. BravoVexContext is the inner text
' box's cut, copy and paste menu; it writes edited text back through the BravoVex's Text property
' rather than into the box. BravoVexDesigner adds the inner text box's first left snap line to the
' control's design-time snap lines. zzzUpdateText relies on zzzIsRunTime to choose between the
' live box content and the already stored m_text.
Imports VBLibrary

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

#Region "Controles"
#End Region

#Region "Declaraciones"
#End Region

    ''' <summary>
    ''' Rebuilds m_text. In multiline mode the box text is copied as is. Otherwise the text is
    ''' stripped of display formatting by DataType and then adjusted: an empty numeric becomes zero,
    ''' and a century is added to years. When it is not run time and m_text is empty, m_text is left
    ''' untouched.
    ''' </summary>
    Private Sub zzzUpdateText()
        Dim strText As String, strFormatMask As String

        ' Clears the required-field warning before the value is re-evaluated; only a LightPink
        ' background is reset, so other custom colors survive.
        tttRequires.Active = False
        If txtNormal.BackColor = Color.LightPink Then txtNormal.BackColor = SystemColors.Window

        If MultiLine Then
            m_text = txtNormal.Text
            Return
        End If

        ' At design time only a nonempty m_text is reprocessed, and non-date types read it from
        ' m_text instead of the box.
        If zzzIsRunTime() OrElse Not String.IsNullOrEmpty(m_text) Then
            ' Description is overwritten only when the box is empty, so it receives the empty
            ' text.
            If String.IsNullOrEmpty(txtNormal.Text) Then
                Me.Description = txtNormal.Text
            End If

            strText = String.Empty
            If DataType = BravoVexDataType.Date Then
                strText = zzzCompleteDateMask(txtNormal.Text)
            Else
                If zzzIsRunTime() Then
                    strText = txtNormal.Text
                Else
                    strText = m_text
                End If
                strText = zzzRemoveThousandDelimiter(strText)
            End If

            ' Mask-driven stripping runs only when both Mask and the text are nonempty; otherwise
            ' the text goes straight to the second Select.
            If Not String.IsNullOrEmpty(Mask) AndAlso Not String.IsNullOrEmpty(strText) Then
                Select Case DataType
                    Case BravoVexDataType.Alphanumeric
                        ' Alphanumeric text is first laid out to the mask's full length with an
                        ' "@" format, then the mask literals are removed. It is reformatted with
                        ' the spaced mask; the "!" prefix makes VB6 Format fill placeholders left
                        ' to right unless the alignment is right.
                        strFormatMask = zzzRemoveTextFormat(Mask, Mask)
                        strFormatMask = zzzFixMask(strFormatMask)
                        strFormatMask = zzzConvertToSpacedMask(strFormatMask)
                        If Alignment <> BravoVexAlignment.Right Then strFormatMask = "!" & strFormatMask
                        strText = VB6Methods.Format6(strText, VB6Methods.String6(VB6Methods.Len6(Mask), "@"), 0, 0)
                        strText = zzzRemoveTextFormat(strText, Mask)
                        strText = Trim(strText)
                        strText = VB6Methods.Format6(strText, strFormatMask, 0, 0)
                        strText = Trim(strText)
                    Case BravoVexDataType.Numeric
                        If Not m_maskNumerica Then
                            strText = zzzRemoveNumberFormat(strText)
                        Else
                            ' Only values of up to 15 characters are parsed, and only when they
                            ' are not treated as strings. The comma becomes a period because Val
                            ' reads only periods, e.g. "1234,50" becomes "1234.50", then 1234.5,
                            ' then "1234.5". The output decimal sign follows the current culture.
                            If VB6Methods.Len6(strText) <= 15 AndAlso Not ConsiderNumberAsString Then
                                If InStr(strText, ",") > 0 Then Mid(strText, InStr(strText, ","), 1) = "."
                                strText = Val(strText).ToString("0.################")
                            End If
                        End If
                    Case BravoVexDataType.Date
                        ' Only these short date masks lose their separators here; full DD/MM/YY
                        ' and DD/MM/YYYY text keeps them.
                        If Mask = "DD/MM" OrElse Mask = "MM/YY" OrElse Mask = "MM/YYYY" Then
                            strText = zzzRemoveNumberFormat(strText)
                        End If
                    Case BravoVexDataType.Hour
                        strText = zzzRemoveNumberFormat(strText)
                End Select
            End If

            Select Case DataType
                Case BravoVexDataType.Numeric
                    ' An empty numeric becomes "0" only at run time, with a numeric mask,
                    ' ConsiderNullAsZero set and ConsiderNumberAsString off.
                    If zzzIsRunTime() AndAlso m_maskNumerica AndAlso String.IsNullOrEmpty(strText) AndAlso ConsiderNullAsZero AndAlso Not ConsiderNumberAsString Then strText = "0"
                Case BravoVexDataType.Date
                    If Not String.IsNullOrEmpty(strText) Then
                        ' Val drops leading zeros for the short masks, e.g. "0512" becomes "512",
                        ' which the MM/YY branch re-pads.
                        If Mask <> "DD/MM/YY" AndAlso Mask <> "DD/MM/YYYY" AndAlso Not ConsiderNumberAsString Then
                            strText = CStr(Val(strText))
                        End If
                        If zzzIsRunTime() Then
                            Select Case Mask
                                Case "YY"
                                    ' A two-digit year is placed in the 1900s: "85" becomes
                                    ' "1985".
                                    strText = CStr(CDbl(strText) + 1900)
                                    If ConsiderNumberAsString Then strText = VB6Methods.Str6(strText)
                                Case "MM/YY"
                                    ' Re-pads to four digits and inserts "19" before the year:
                                    ' "512" becomes "0512", then "051912", then CInt gives 51912.
                                    strText = VB6Methods.Format6(strText, "0000", 0, 0)
                                    strText = CStr(CInt(Strings.Left(strText, 2) & "19" & Strings.Right(strText, 2)))
                                    If ConsiderNumberAsString Then strText = VB6Methods.Str6(strText)
                            End Select
                        End If
                    End If
                Case BravoVexDataType.Hour
                    If Not String.IsNullOrEmpty(strText) AndAlso Not ConsiderNumberAsString Then strText = CStr(Val(strText))
            End Select

            ' The only point where the normalized value is stored.
            m_text = strText
        End If
    End Sub

#Region "Interfaz"
    Private Property ISUControl_Name() As String Implements ISUControl.Name
        Get
            Return Name
        End Get
        Set(ByVal value As String)
            Name = value
        End Set
    End Property

    Private Property ISUControl_Tag() As String Implements ISUControl.Tag
        Get
            Return CStr(MyBase.Tag)
        End Get
        Set(ByVal value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Visible() As Boolean Implements ISUControl.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

#End Region
End Class

''' <summary>
''' A context menu whose properties and handlers all cast SourceControl, so it works only when
''' attached to a TextBox inside a BravoVex.
''' </summary>
Friend Class BravoVexContext
    Inherits ContextMenuStrip

#Region "Controles"
    Private WithEvents MenuCopy As ToolStripMenuItem
    Private WithEvents MenuCut As ToolStripMenuItem
    Private WithEvents MenuPaste As ToolStripMenuItem
#End Region

    Public Sub New()
        MenuCut = New ToolStripMenuItem("R&ecortar", My.Resources.Cut)
        Items.Add(MenuCut)
        MenuCopy = New ToolStripMenuItem("&Copiar", My.Resources.Copy)
        Items.Add(MenuCopy)
        MenuPaste = New ToolStripMenuItem("Co&lar", My.Resources.Paste)
        Items.Add(MenuPaste)
    End Sub

    Private ReadOnly Property MaskControl() As BravoVex
        Get
            ' Assumes the menu was opened on the inner text box, whose parent is the BravoVex;
            ' otherwise the cast throws.
            Return DirectCast(SourceControl.Parent, BravoVex)
        End Get
    End Property

    Private ReadOnly Property TextControl() As TextBox
        Get
            Return DirectCast(SourceControl, TextBox)
        End Get
    End Property

    ''' <summary>
    ''' Enabled states are recomputed on every opening. Cut and copy stay off for password boxes so
    ''' hidden characters cannot reach the clipboard, while paste depends only on read-only state
    ''' and clipboard text.
    ''' </summary>
    Protected Overrides Sub OnOpening(ByVal e As System.ComponentModel.CancelEventArgs)
        With TextControl
            Dim allowed As Boolean = (.PasswordChar = ControlChars.NullChar)
            MenuCut.Enabled = allowed AndAlso Not .ReadOnly AndAlso .SelectionLength > 0
            MenuCopy.Enabled = allowed AndAlso .SelectionLength > 0
            MenuPaste.Enabled = Not .ReadOnly AndAlso Clipboard.ContainsText()
        End With
        ' The base call comes last so Opening handlers see the final enabled flags.
        MyBase.OnOpening(e)
    End Sub

    Private Sub MenuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuCopy.Click
        Clipboard.SetText(TextControl.SelectedText)
    End Sub

    Private Sub MenuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuCut.Click
        With TextControl
            ' Selection and text are captured before the clipboard write and the Text assignment,
            ' so the caret can be restored from the saved start afterwards.
            Dim selStart As Integer = .SelectionStart
            Dim selLength As Integer = .SelectionLength
            Dim text As String = .Text
            Clipboard.SetText(.SelectedText)
            ' The new text is set on the BravoVex, not on the inner box.
            MaskControl.Text = text.Substring(0, selStart) & text.Substring(selStart + selLength)
            'Return cursor to where cut text began
            .SelectionStart = selStart
        End With
    End Sub

    ''' <summary>
    ''' Example: "abcdef" with selection start 2 and length 2 and clipboard "XY" gives "abef", then
    ''' "abXYef", with the caret at 4.
    ''' </summary>
    Private Sub MenuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuPaste.Click
        With MaskControl
            With TextControl
                Dim selStart As Integer = .SelectionStart
                Dim selLength As Integer = .SelectionLength
                Dim paste As String = Clipboard.GetText()
                Dim text As String = .Text
                'Remove the selection (if any)
                text = text.Substring(0, selStart) & text.Substring(selStart + selLength)
                'Insert pasted text 
                MaskControl.Text = text.Insert(selStart, paste)
                'Move cursor to the end of the pasted text
                .SelectionStart = Math.Min(selStart + paste.Length, MaskControl.Text.Length)
            End With
        End With
    End Sub
End Class

#Region "Diseñador"
Friend Class BravoVexDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner

    ''' <summary>
    ''' Starts from the base snap lines and appends only the first Left line of the inner text box;
    ''' if the control is not a BravoVex or no suitable designer exists, the base lines are returned
    ''' unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property SnapLines As System.Collections.IList
        Get
            Dim lines As IList = MyBase.SnapLines
            If TypeOf Me.Control IsNot BravoVex Then Return lines
            Dim sua As BravoVex = CType(Me.Control, BravoVex)

            Dim textbox As VBLibrary.VB6TextBox = sua.TextBox

            Dim designer As System.ComponentModel.Design.IDesigner
            ' A temporary designer is created for the inner box and disposed by the Using block
            ' once its lines are read.
            designer = System.ComponentModel.TypeDescriptor.CreateDesigner(textbox, GetType(System.ComponentModel.Design.IDesigner))
            If designer Is Nothing Then Return lines

            designer.Initialize(textbox)

            Using designer
                Dim cd As Windows.Forms.Design.ControlDesigner
                cd = TryCast(designer, System.Windows.Forms.Design.ControlDesigner)
                If cd Is Nothing Then Return lines

                For Each sl As Windows.Forms.Design.Behavior.SnapLine In cd.SnapLines
                    If sl.SnapLineType = System.Windows.Forms.Design.Behavior.SnapLineType.Left Then
                        ' The offset is moved from text box coordinates into control coordinates,
                        ' e.g. a box at Left 80 with an inner offset of 0 gives a line at 80.
                        lines.Add(New Windows.Forms.Design.Behavior.SnapLine(Windows.Forms.Design.Behavior.SnapLineType.Left, sl.Offset + CInt(textbox.Left), sl.Filter, sl.Priority))
                        Exit For
                    End If
                Next
            End Using
            Return lines
        End Get
    End Property

End Class
#End Region
