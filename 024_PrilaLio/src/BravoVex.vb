Imports VBLibrary
Imports VBLibrary.VBRUN

Partial Public Class BravoVex
    Inherits SUUserControl
    Implements ISUMask

    Public Event MouseDown As Events.VB6MouseEventHandler
    Public Event MouseMove As Events.VB6MouseEventHandler
    Public Event MouseUp As Events.VB6MouseEventHandler
    Public Event ValidationError As Events.VB6ByrefStringEventHandler

    ''' <summary>
    ''' This allows "x" &amp; control to concatenate the control's Text. A Nothing control
    ''' raises NullReferenceException when b.Text is read.
    ''' </summary>
    Public Shared Operator &(ByVal a As String, ByVal b As BravoVex) As String
        Return a & b.Text
    End Operator

    ''' <summary>
    ''' This converts implicitly to String by returning Text. A Nothing control raises
    ''' NullReferenceException.
    ''' </summary>
    Public Shared widening Operator CType(ByVal obj As BravoVex) As String
        Return obj.Text
    End Operator

    ''' <summary>
    ''' Obtém ou define o alinhamento do conteúdo da máscara.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexAlignment.Left)>
    Public Property Alignment As BravoVexAlignment Implements ISUMask.Alignment
        Get
            Return txtNormal.Alignment
        End Get
        Set(value As BravoVexAlignment)
            txtNormal.Alignment = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que indica a aparência da borda da máscara.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexAppearance.[Default])>
    Public Property Appearance As BravoVexAppearance
        Get
            Return txtNormal.Appearance
        End Get
        Set(value As BravoVexAppearance)
            ' The control is redrawn only when the value actually changes.
            If txtNormal.Appearance <> value Then
                txtNormal.Appearance = value
                zzzDraw()
            End If
        End Set
    End Property

    Private _AutomaticDateEntry As Boolean
    ''' <summary>
    ''' Obtém ou define se, durante a digitação no controle, completará automaticamente as datas, considerando como referência a data atual e usando como separador o símbolo "/".
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property AutomaticDateEntry As Boolean
        Get
            Return _AutomaticDateEntry
        End Get
        Set(value As Boolean)
            _AutomaticDateEntry = value
        End Set
    End Property

    Private _AutomaticTimeEntry As Boolean
    ''' <summary>
    ''' Obtém ou define se, durante a digitação no controle, completará automaticamente as horas.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property AutomaticTimeEntry As Boolean
        Get
            Return _AutomaticTimeEntry
        End Get
        Set(value As Boolean)
            _AutomaticTimeEntry = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property AutoRedraw As Boolean
        Get
            ' AutoRedraw always reads False. Whatever is assigned, the base value is set to
            ' False.
            Return False
        End Get
        Set(value As Boolean)
            MyBase.AutoRedraw = False
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define a cor de fundo usada para exibir texto e gráficos em um controle.
    ''' </summary>
    <ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Window")>
    Public Overloads Property BackColor As Drawing.Color
        Get
            Return txtNormal.BackColor
        End Get
        Set(value As Drawing.Color)
            txtNormal.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define a cor do plano de fundo usada para exibir texto e gráficos em um controle.
    ''' </summary>
    <ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Control")>
    Public Overloads Property BackgroundColor As Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Drawing.Color)
            ' The caption label follows the background color. BackColor sets the text box
            ' instead.
            lblCaption.BackColor = value
            MyBase.BackColor = value
            MyBase.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina o estilo da borda para o controle.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexBorderStyle.FixedSingle)>
    Public Property BorderStyle As BravoVexBorderStyle
        Get
            Return txtNormal.BorderStyle
        End Get
        Set(value As BravoVexBorderStyle)
            If txtNormal.BorderStyle <> value Then
                txtNormal.BorderStyle = value
                ' The border offset is 30 for FixedSingle and 0 otherwise. It is set before
                ' zzzDraw runs.
                m_deslocamentoBorda = If(value = BravoVexBorderStyle.FixedSingle, 30, 0)
                zzzDraw()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define o texto que será exibido no label do controle
    ''' </summary>
    <ComponentModel.DefaultValue("")>
    Public Property Caption As String Implements ISUMask.Caption
        Get
            Return m_caption
        End Get
        Set(value As String)
            Value = VB6Support.FixNullString6(Value)
            If m_caption = Value Then Return
            m_caption = Value

            ' A non-empty caption always ends with a colon, so "Nome" is stored as "Nome:".
            If Not String.IsNullOrEmpty(m_caption) AndAlso Strings.Right(m_caption, 1) <> ":" Then m_caption &= ":"
            ' The text box position and control width are captured before the redraw.
            ' Afterwards the whole control moves left by as much as the text box moved right,
            ' so the text box keeps its place on the form. For example, if txtNormal.Left goes
            ' from 60 to 80, Left drops by 20.
            Dim zLeft As Single = txtNormal.Left
            Dim zWidth As Single = MyBase.Width
            zzzDraw()
            MyBase.Left += zLeft - txtNormal.Left
            MyBase.Width = MyBase.Width - (zLeft - TextBox.Left) - (MyBase.Width - zWidth)
        End Set
    End Property

    Private _ConsiderNullAsZero As Boolean
    ''' <summary>
    ''' Obtém ou define se o valor nulo será considerado zero.
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ConsiderNullAsZero As Boolean Implements ISUMask.ConsiderNullAsZero
        Get
            Return _ConsiderNullAsZero
        End Get
        Set(value As Boolean)
            _ConsiderNullAsZero = value
        End Set
    End Property

    Private _ConsiderNumberAsString As Boolean
    ''' <summary>
    ''' Ao definir essa propriedade, os números serão considerados strings e não perderão os zeros à esquerda.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ConsiderNumberAsString As Boolean
        Get
            Return _ConsiderNumberAsString
        End Get
        Set(value As Boolean)
            _ConsiderNumberAsString = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define o tipo de dado que será aceito pelo controle.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexDataType.Alphanumeric)>
    Public Property DataType As BravoVexDataType Implements ISUMask.DataType
        Get
            Return m_dataType
        End Get
        Set(value As BravoVexDataType)
            ' The type is stored first because the Sign, Mask, MultiLine and MaxLength setters
            ' below all read DataType.
            m_dataType = value
            ' Sign, thousand delimiters and ConsiderNullAsZero apply only to Numeric. Any
            ' other type switches them off, including ConsiderNullAsZero, which defaults to
            ' True.
            If m_dataType <> BravoVexDataType.Numeric Then
                ConsiderNullAsZero = False
                Sign = False
                ThousandDelimiter = False
            End If
            Select Case m_dataType
                Case BravoVexDataType.Alphanumeric
                    Mask = String.Empty
                Case BravoVexDataType.Numeric
                    Mask = "0"
                    MultiLine = False
                Case BravoVexDataType.Date
                    Mask = "DD"
                    MultiLine = False
                Case BravoVexDataType.Hour
                    Mask = "HH"
                    MultiLine = False
            End Select
            ' Changing the type always clears the text and the length limit, after the type's
            ' default mask is set.
            MaxLength = 0
            Text = String.Empty
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define o texto que será exibido no label do controle
    ''' </summary>
    <ComponentModel.DefaultValue("")>
    Public Property Description As String Implements ISUMask.Description
        Get
            Return m_description
        End Get
        Set(value As String)
            Value = VB6Support.FixNullString6(Value)
            ' Description is always empty while DescriptionLength is 0, so a description
            ' assigned before DescriptionLength is set is discarded.
            If DescriptionLength = 0 Then Value = String.Empty
            If m_description = Value Then Return
            m_description = Value
            zzzDraw()
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina a largura da descrição do controle em número de caracteres.
    ''' </summary>
    <ComponentModel.DefaultValue(0)>
    Public Property DescriptionLength As Integer
        Get
            Return m_descriptionLength
        End Get
        Set(value As Integer)
            ' Values above 100 are capped at 100.
            If value > 100 Then value = 100
            If m_descriptionLength = value Then Return
            m_descriptionLength = value
            Dim zDescription As String
            If m_descriptionLength = 0 Then
                zDescription = String.Empty
            Else
                zDescription = Description
                ' The text is cut one character at a time until its measured width fits in the
                ' width of m_descriptionLength "W" characters. An empty description ends the
                ' loop at once.
                While zzzTextWidth(zDescription) > zzzTextWidth(String6(m_descriptionLength, "W"))
                    zDescription = Strings.Left(zDescription, Len6(zDescription) - 1)
                End While
            End If
            ' m_descriptionLength has already been updated, so the Description setter does not
            ' blank the trimmed text unless the new length is 0.
            Description = zDescription
            zzzDraw()
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina qual será a distância em pixels entre o backColor da descrição e do controle.
    ''' </summary>
    <ComponentModel.DefaultValue(0)>
    Public Property DescriptionSpace As Integer
        Get
            Return m_descriptionSpace
        End Get
        Set(value As Integer)
            If m_descriptionSpace = value Then Return
            m_descriptionSpace = value
            zzzDraw()
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define se os textos de Caption e Description, quando o controle estiver desabilitado, serão exibidos desabilitados.
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property DisableCaptionDescription As Boolean
        Get
            Return m_disableCaptionDescription
        End Get
        Set(value As Boolean)
            If m_disableCaptionDescription = value Then Return
            m_disableCaptionDescription = value
            ' Caption and description stay enabled while the control is disabled unless
            ' DisableCaptionDescription is True.
            lblCaption.Enabled = Me.Enabled OrElse Not value
            lblDescription.Enabled = lblCaption.Enabled
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina se o controle e os componentes Caption, Description e HelpButton serão habilitados.
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Shadows Property Enabled As Boolean Implements ISUControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            If MyBase.Enabled = value Then Return
            MyBase.Enabled = value
            ' This follows the same rule as DisableCaptionDescription. The help button and the
            ' text box simply follow value.
            lblCaption.Enabled = value OrElse Not DisableCaptionDescription
            lblDescription.Enabled = lblCaption.Enabled
            cmdHelpButton.Enabled = value
            txtNormal.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' [obsoleto] Use ExitMode
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public ReadOnly Property ExitMethod As BravoVexExitMethod
        Get
            ' These obsolete members are read-only and always return fixed values.
            Return BravoVexExitMethod.suNoInformation
        End Get
    End Property

    ''' <summary>
    ''' [obsoleto] Use ExitMode e ExitToHwnd
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public ReadOnly Property ExitMode As BravoVexExitMode
        Get
            Return BravoVexExitMode.suNoExit
        End Get
    End Property

    ''' <summary>
    ''' [obsoleto]
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Obsolete>
    Public ReadOnly Property ExitTohWnd As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Obtém ou define a fonte utilizada para exibir o texto no controle.
    ''' </summary>
    <ComponentModel.DefaultValue(GetType(System.Drawing.Font), "Microsoft Sans Serif, 8.25pt")>
    Public Overloads Property Font As System.Drawing.Font
        Get
            Return txtNormal.Font
        End Get
        Set(value As System.Drawing.Font)
            txtNormal.Font = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define a cor do texto exibido no controle.
    ''' </summary>
    <ComponentModel.DefaultValue(GetType(System.Drawing.Color), "WindowText")>
    Public Overloads Property ForeColor As Drawing.Color
        Get
            Return txtNormal.ForeColor
        End Get
        Set(value As Drawing.Color)
            ' The text color applies to the text box and to both labels.
            txtNormal.ForeColor = value
            lblCaption.ForeColor = value
            lblDescription.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém o texto utilizado pelo usuário, única propriedade que deve ser exposta junto ao datasource do form.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FormattedText As String Implements ISUMask.FormattedText
        Get
            ' Multi-line text is returned as typed, with no formatting.
            If MultiLine Then
                Return txtNormal.Text
            End If
            Dim zText As String
            ' Dates are completed against the mask. Other types have thousand delimiters and
            ' leading zeros removed before zzzFormat, and zzzFormatThousand runs last.
            If DataType = BravoVexDataType.Date Then
                zText = zzzCompleteDateMask(txtNormal.Text)
            Else
                zText = txtNormal.Text
                zText = zzzRemoveThousandDelimiter(zText)
                zText = zzzRemoveLeadingZeros(zText)
            End If
            zText = zzzFormat(zText)
            zText = zzzFormatThousand(zText)
            Return zText
        End Get
    End Property

    ''' <summary>
    ''' Obtém ou define se o botão de ajuda no controle é exibido ou oculto.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property HelpButton As Boolean Implements ISUMask.HelpButton
        Get
            Return m_helpButton
        End Get
        Set(value As Boolean)
            If m_helpButton = value Then Return
            m_helpButton = value
            zzzDraw()
        End Set
    End Property

    ''' <summary>
    ''' Obtém um valor contendo o número de linhas no controle.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property LineCount As Short
        Get
            ' GetLineFromCharIndex is zero-based, so 1 is added. Empty text gives 1.
            Return txtNormal.GetLineFromCharIndex(txtNormal.Text.Length) + 1
        End Get
    End Property

    ''' <summary>
    ''' Determina se os dados contidos no controle podem ser alterados.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Locked As Boolean
        Get
            Return txtNormal.Locked
        End Get
        Set(value As Boolean)
            txtNormal.Locked = value
        End Set
    End Property

    ''' <summary>
    ''' Determina se os dados contidos no controle podem ser alterados.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property Locked6 As Boolean
        Get
            Return Locked
        End Get
        Set(value As Boolean)
            Locked = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina os caracteres que serão digitados como formatação da máscara (separadores).
    ''' </summary>
    <ComponentModel.DefaultValue("")>
    Public Property Mask As String Implements ISUMask.Mask
        Get
            Return m_mask
        End Get
        Set(value As String)
            value = VB6Support.FixNullString6(value)
            ' The current text is read before the mask changes and assigned back after m_mask
            ' and m_maskNumerica are updated, so it passes through Text again under the new
            ' mask.
            Dim zTexto As String = Text
            Select Case DataType
                Case BravoVexDataType.Alphanumeric
                    ' A non-empty alphanumeric mask always contains "&", so "AAA" becomes
                    ' "AAA&". Any non-empty mask also forces single-line input.
                    If Len6(value) > 0 AndAlso InStr(value, "&") = 0 Then value &= "&"
                    If Len6(value) > 0 Then MultiLine = False
                Case BravoVexDataType.Numeric
                    ' In a numeric mask the comma is the decimal separator. Dots are dropped,
                    ' so "#.##0,00" becomes "##0,00".
                    If InStr(value, ",") > 0 Then
                        value = Replace(value, ".", String.Empty)
                        ' m_maskNumerica still holds the result for the previous mask here,
                        ' because it is only recomputed after m_mask is stored.
                        If Not m_maskNumerica Then
                            For i = 1 To Len6(value)
                                If Not (Mid(value, i, 1) = "0" OrElse Mid(value, i, 1) = "#" OrElse Mid(value, i, 1) = ",") Then
                                    ' The Mid statement overwrites in place and cannot shorten
                                    ' the string, so each rejected character is first marked
                                    ' with Chr(0) and all the marks are removed together once
                                    ' the loop ends.
                                    Mid(value, i, 1) = Chr(0)
                                End If
                            Next
                            value = Replace(value, Chr(0), String.Empty)
                        End If
                        While InStr(InStr(value, ",") + 1, value, ",") > 0
                            value = Strings.Left(value, InStr(InStr(value, ",") + 1, value, ",") - 1) & Strings.Right(value, Len6(value) - InStr(InStr(value, ",") + 1, value, ","))
                        End While
                        ' This guarantees a digit placeholder before the comma, so ",00"
                        ' becomes "0,00".
                        If InStr(value, ",") = 1 Then
                            value = "0" & value
                        ElseIf Mid(value, InStr(value, ",") - 1, 1) <> "#" AndAlso Mid(value, InStr(value, ",") - 1, 1) <> "0" Then
                            value = Mid(value, 1, InStr(value, ",") - 1) & "0" & Mid(value, InStr(value, ","), Len6(value))
                        End If
                        ' This guarantees a digit placeholder after the comma, so "0," becomes
                        ' "0,0".
                        If InStr(value, ",") = Len6(value) Then
                            value = value & "0"
                        ElseIf Mid(value, InStr(value, ",") + 1, 1) <> "#" AndAlso Mid(value, InStr(value, ",") + 1, 1) <> "0" Then
                            value = Mid(value, 1, InStr(value, ",")) & "0" & Mid(value, InStr(value, ",") + 1, Len6(value))
                        End If
                    End If
                    ' A numeric mask always ends up with at least one "0" or "#" placeholder.
                    ' An empty mask becomes "0".
                    If InStr(value, "0") = 0 AndAlso InStr(value, "#") = 0 Then value &= "0"
                Case BravoVexDataType.Date
                    value = UCase(value)
                    ' Only these date layouts are kept, compared after upper-casing, so
                    ' "dd/mm" is accepted. Anything else falls back to "DD".
                    If value <> "DD" AndAlso value <> "MM" AndAlso value <> "YY" AndAlso value <> "YYYY" AndAlso value <> "DD/MM" AndAlso value <> "MM/YY" AndAlso value <> "MM/YYYY" AndAlso value <> "DD/MM/YY" AndAlso value <> "DD/MM/YYYY" Then
                        value = "DD"
                    End If
                Case BravoVexDataType.Hour
                    value = UCase(value)
                    ' Only these time layouts are kept. Anything else falls back to "HH".
                    If value <> "HH" AndAlso value <> "MM" AndAlso value <> "SS" AndAlso value <> "HH:MM" AndAlso value <> "MM:SS" AndAlso value <> "HH:MM:SS" Then
                        value = "HH"
                    End If
            End Select
            m_mask = value
            ' This is computed from the mask just stored and is read by the next assignment to
            ' Mask.
            m_maskNumerica = zzzIsNumeric(m_mask)
            Text = zTexto
        End Set
    End Property

    ''' <summary>
    '''  Especifica o número máximo de caracteres permitidos no controle.
    ''' </summary>
    <ComponentModel.DefaultValue(0)>
    Public Shadows Property MaxLength As Integer Implements ISUMask.MaxLength
        Get
            Return txtNormal.MaxLength
        End Get
        Set(value As Integer)
            ' A length limit is kept only for Alphanumeric with no mask. Every other case
            ' stores 0.
            If DataType <> BravoVexDataType.Alphanumeric OrElse Not String.IsNullOrEmpty(Mask) Then value = 0
            txtNormal.MaxLength = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que determina se o texto, multilinha, é exibido em um ou mais linhas do controle.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Shadows Property MultiLine As Boolean
        Get
            Return txtNormal.Multiline
        End Get
        Set(value As Boolean)
            ' Multi-line is allowed only for Alphanumeric with no mask. Every other case
            ' stores False.
            If DataType <> BravoVexDataType.Alphanumeric OrElse Not String.IsNullOrEmpty(Mask) Then value = False
            txtNormal.Multiline = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define o caractere que é usado em uma textbox para dispor o texto digitado.
    ''' </summary>
    <ComponentModel.DefaultValue("")>
    Public Property PasswordChar As String
        Get
            Return txtNormal.PasswordChar
        End Get
        Set(value As String)
            If txtNormal.PasswordChar = value Then Exit Property
            ' A value longer than one character shows a message and leaves the current
            ' PasswordChar unchanged.
            If Len6(value) > 1 Then
                MsgBox6("O tamanho máximo para a propriedade PasswordChar é 1!", MsgBoxStyle.Critical, Nothing)
                Exit Property
            End If
            ' Only characters from this list are accepted. An empty value clears the password
            ' character.
            If Not String.IsNullOrEmpty(value) AndAlso InStr("!@#$%&*+-=^~.:?/\|<>[]{}()_§£°º", value) = 0 Then
                MsgBox6("o caráter informado <" & value & "> é inválido!", MsgBoxStyle.Critical, Nothing)
                Exit Property
            End If
            txtNormal.PasswordChar = value
        End Set
    End Property

    Private _RejectedCharacters As String
    ''' <summary>
    ''' Obtém ou define os caracteres que não devem ser digitados no controle (não aceita caracteres).
    ''' </summary>
    <ComponentModel.DefaultValue("")>
    Public Property RejectedCharacters As String
        Get
            Return _RejectedCharacters
        End Get
        Set(value As String)
            _RejectedCharacters = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que indica se o preenchimento do campo é obrigatório ou não.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property Required As Boolean Implements ISUMask.Required
        Get
            Return m_required
        End Get
        Set(value As Boolean)
            If m_required = value Then Return
            m_required = value
            zzzDraw()
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que indica se um controle exibirá barras de rolagem ou não.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexScrollbars.None)>
    Public Property Scrollbars As BravoVexScrollbars
        Get
            Select Case txtNormal.ScrollBars
                Case ScrollBarConstants.vbVertical
                    Return BravoVexScrollbars.Vertical
                Case ScrollBarConstants.vbHorizontal
                    Return BravoVexScrollbars.Horizontal
                Case ScrollBarConstants.vbBoth
                    Return BravoVexScrollbars.Both
                Case Else
                    Return BravoVexScrollbars.None
            End Select
        End Get
        Set(value As BravoVexScrollbars)
            Select Case value
                Case BravoVexScrollbars.Vertical
                    txtNormal.ScrollBars = ScrollBarConstants.vbVertical
                Case BravoVexScrollbars.Horizontal
                    txtNormal.ScrollBars = ScrollBarConstants.vbHorizontal
                ' Automatic is stored as Both, so reading the property back gives Both, not
                ' Automatic.
                Case BravoVexScrollbars.Automatic, BravoVexScrollbars.Both
                    txtNormal.ScrollBars = ScrollBarConstants.vbBoth
                Case Else
                    txtNormal.ScrollBars = ScrollBarConstants.vbSBNone
            End Select
        End Set
    End Property

    Private _SelectionMode As BravoVexSelectionMode
    ''' <summary>
    ''' Obtém ou define um valor que indica se, durante a digitação no controle, irá manter o valor selecionado ou terá o valor digitado.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexSelectionMode.Never)>
    Public Property SelectionMode As BravoVexSelectionMode
        Get
            Return _SelectionMode
        End Get
        Set(value As BravoVexSelectionMode)
            _SelectionMode = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que indica se, ao digitar um valor numérico, o menos (-) é mostrado.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property Sign As Boolean
        Get
            Return m_sign
        End Get
        Set(value As Boolean)
            ' Sign can only be True for Numeric.
            If DataType <> BravoVexDataType.Numeric Then value = False
            ' Turning Sign off removes a leading minus from the current text, so "-12" becomes
            ' "12".
            If Not value AndAlso Strings.Left(txtNormal.Text, 1) = "-" Then txtNormal.Text = Strings.Right(txtNormal.Text, Len6(txtNormal.Text) - 1)
            m_sign = value
        End Set
    End Property

    ''' <summary>
    ''' Obtém ou define um valor que converte o texto inserido para maiúsculo ou minúsculo.
    ''' </summary>
    <ComponentModel.DefaultValue(BravoVexStringCase.None)>
    Public Property StringCase As BravoVexStringCase
        Get
            Return m_stringCase
        End Get
        Set(value As BravoVexStringCase)
            m_stringCase = value
            If DataType = BravoVexDataType.Alphanumeric Then
                If value = BravoVexStringCase.Lower Then
                    Text = UCase(Text)
                ElseIf value = BravoVexStringCase.Upper Then
                    Text = LCase(Text)
                End If
            End If
        End Set
    End Property

    Private _StripFormatation As Boolean
    ''' <summary>
    ''' Obtém ou define se, quando o controle perder o foco, a formatação da máscara será excluída.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property StripFormatation As Boolean
        Get
            Return _StripFormatation
        End Get
        Set(value As Boolean)
            _StripFormatation = value
        End Set
    End Property
End Class
