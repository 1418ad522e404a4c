''' <summary>
''' A modal input dialog that asks for one value and returns it as a string. The caller sets the
''' properties, then calls MostraJanela, which applies them to the masked box, grows the form for
''' multi-line input, shows it modally and returns glfRetorno once the form closes. Only the Grava
''' handler overwrites glfRetorno with the typed text; any other close keeps the preset cancel
''' value. In single-line mode, Enter runs Grava.
''' </summary>
Friend Class frmInputBox
#Region "Class Declarations"
Private glfLargura As Single
Private glfLinhas As Int16
Private glfMascara As String = ""
Private glfPadrao As String = ""
Private glfRotulo As String = ""
Private glfRetornaPadraoCancelado As Boolean
Private glfRetorno As String = ""
Private glfTamanhoMaximo As Int16
Private glfTipoDado As PrilaLio.BravoVexDataType
Private glfTitulo As String = ""
#End Region

#Region "Constructor"
<System.Diagnostics.DebuggerNonUserCode()> _
Public Sub New()
    InitializeComponents()
End Sub

<System.Diagnostics.DebuggerNonUserCode()> _
Protected Overrides Sub InitializeComponents()
    Me.ObjectIsInitializing = True
    InitializeComponent()
    Me.ObjectIsInitializing = False
End Sub
#End Region

#Region "Properties"
Public Property Largura() As Single
    Get
        Return (glfLargura)
    End Get
    Set(ByVal paramvalue As Single)
        glfLargura = paramvalue
    End Set
End Property
Public Property Linhas() As Int16
    Get
        Return (glfLinhas)
    End Get
    Set(ByVal paramvalue As Int16)
        glfLinhas = paramvalue
    End Set
End Property
Public Property Mascara() As String
    Get
        Return (glfMascara)
    End Get
    Set(ByVal paramvalue$)
        glfMascara = paramvalue
    End Set
End Property
Public Property Padrao() As String
    Get
        Return (glfPadrao)
    End Get
    Set(ByVal paramvalue$)
        glfPadrao = paramvalue
    End Set
End Property
Public Property RetornaPadraoCancelado() As Boolean
    Get
        Return (glfRetornaPadraoCancelado)
    End Get
    Set(ByVal paramvalue As Boolean)
        glfRetornaPadraoCancelado = paramvalue
    End Set
End Property
Public Property Rotulo() As String
    Get
        Return (glfRotulo)
    End Get
    Set(ByVal paramvalue$)
        glfRotulo = paramvalue
    End Set
End Property
Public Property TamanhoMaximo() As Int16
    Get
        Return (glfTamanhoMaximo)
    End Get
    Set(ByVal paramvalue As Int16)
        glfTamanhoMaximo = paramvalue
    End Set
End Property
Public Property TipoDado() As PrilaLio.BravoVexDataType
    Get
        Return (glfTipoDado)
    End Get
    Set(ByVal paramvalue As PrilaLio.BravoVexDataType)
        glfTipoDado = paramvalue
    End Set
End Property
Public Property Titulo() As String
    Get
        Return (glfTitulo)
    End Get
    Set(ByVal paramvalue$)
        glfTitulo = paramvalue
    End Set
End Property
#End Region

#Region "Methods"
Public Function MostraJanela() As String
' The return value is preset before showing, so closing without Grava yields Padrao when
' RetornaPadraoCancelado is True, otherwise an empty string.
Try
    'Fixa informações nos controles
    glfRetorno = If(glfRetornaPadraoCancelado, glfPadrao, "")
    ' A Largura of zero keeps the designer width.
    Me.Width = If(glfLargura <> 0, glfLargura, Me.Width)
    mskInputBox.DataType = glfTipoDado
    mskInputBox.Mask = glfMascara
    mskInputBox.MaxLength = glfTamanhoMaximo
    mskInputBox.Caption = glfRotulo
    mskInputBox.Text = glfPadrao
    mskInputBox.Left = 90
    ' Left 90 plus width minus 180 leaves a 90-unit margin on each side of the client area.
    mskInputBox.Width = Me.ScaleWidth - 180
    Me.Caption = glfTitulo

    'Ajusta tamanho
    If glfLinhas > 1 Then
        mskInputBox.MultiLine = True
        ' This must run before the box height changes; e.g. box height 300 and Linhas 3 grow the
        ' form by 600, exactly the height the box gains.
        Me.Height = Me.Height + (mskInputBox.Height * glfLinhas) - mskInputBox.Height
        mskInputBox.Height = mskInputBox.Height * glfLinhas
    End If

    'Mostra janela e retorna
    Call supCentralizaForm(Me)
    ' Modal show blocks here until the form is unloaded, so glfRetorno is read only after Grava or
    ' a cancel.
    Me.Show(1, Nothing)
    MostraJanela = glfRetorno
Catch excecao As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Function
#End Region

#Region "Events"
Private Sub Form_Load() Handles MyBase.Load
Try
    Call supAtribuiIcone(Me)
    Call supCentralizaForm(Me)
Catch excecao As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub
Private Sub mskInputBox_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskInputBox.KeyDown
Try
    ' Enter submits only in single-line mode; in multi-line mode it is left to the box for new
    ' lines.
    If Not mskInputBox.MultiLine And KeyCode = Keys.Enter Then sbbButtonBar.Buttons("Grava").Execute()
Catch excecao As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub
Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
Try
    'Retorna valor digitado
    glfRetorno = mskInputBox.Text

    'Remove caracteres de quebra de linha e espaço do inicio e do final da frase
    If mskInputBox.MultiLine Then
        ' Trimming applies only to multi-line text; e.g. a CR, LF and space before "abc" leave
        ' "abc", and inner breaks are kept.
        Do While Strings.Left(glfRetorno, 1) = vbCr Or Strings.Left(glfRetorno, 1) = vbLf Or Strings.Left(glfRetorno, 1) = " "
            glfRetorno = Mid(glfRetorno, 2)
        Loop
        Do While Strings.Right(glfRetorno, 1) = vbCr Or Strings.Right(glfRetorno, 1) = vbLf Or Strings.Right(glfRetorno, 1) = " "
            ' Text made only of breaks and spaces shrinks to an empty string, where both loops
            ' stop.
            glfRetorno = Strings.Left(glfRetorno, VBLibrary.VB6Methods.Len6(glfRetorno) - 1)
        Loop
    End If

    'Fecha formulário
    VBLibrary.VB6Methods.Unload6(Me)
Catch excecao As Exception
    If supTrataErro(Err, "") Then Stop
End Try
End Sub
#End Region
End Class
