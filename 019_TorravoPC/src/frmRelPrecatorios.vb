' Prints the precatórios report for the year typed in mskAno. Imprime checks the year and builds a
' DRIVER/SERVER/DATABASE/UID/PWD connection string from the BASEPPA section of PCCETIL.INI. It
' then loads the report template embedded in the form's resources, generates a PDF in the
' Impressoes folder under the application base directory and opens it. Limpa empties the year
' field, and Load applies the shared form setup.
Imports LannoLia
Imports System.IO
Imports TORRAVO.Utils

Public Class frmRelPrecatorios
    ''' <summary>
    ''' Cached on first use by LocalResources.
    ''' </summary>
    Private Property _localResources As System.ComponentModel.ComponentResourceManager
    Private ReadOnly Property LocalResources As System.ComponentModel.ComponentResourceManager
        Get
            If _localResources Is Nothing Then
                _localResources = New System.ComponentModel.ComponentResourceManager(GetType(frmRelPrecatorios))
            End If
            Return _localResources
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Try
            'POEHELP
            Call subPoeHelpContexIdObjetos(Me)
            Call supTornaLabelTransparente(Me)
            Call supAtribuiPermissaoBotoes(Me)
            Call supCentralizaForm(Me)
            'LIMPAR FORM
            Call supLimpaForm(Me)
        Catch ex As Exception
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            ' A result of 1 leaves Load, 2 clears the form again, and any other value falls
            ' through.
            Select Case supVerificaErro(Err)
                Case 1
                    Exit Sub
                Case 2
                    'LIMPA O FORMULÁRIO
                    Call supLimpaForm(Me)
            End Select
        End Try

    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        Try

            If Not supCampoPreenchido(mskAno) Then
                Exit Sub
            End If

            Dim connectionString As String = MontarConexaoBancoPPA()

            ' Empty means that one of the five INI values is missing, or that
            ' MontarConexaoBancoPPA already showed an exception message.
            If String.IsNullOrWhiteSpace(connectionString) Then
                supSMsgBox("Os dados de conexão da base de dados PPA estão incompletos.", 48)
                Exit Sub
            End If

            ' The folder name is appended with no separator, so this relies on BaseDirectory
            ' ending in one.
            Dim dir As String = String.Format("{0}Impressoes", AppDomain.CurrentDomain.BaseDirectory)

            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

            ' The report template is stored as a byte-array resource named rel_relacaoprecatorios.
            Dim stiReportBuffer As Byte() = DirectCast(LocalResources.GetObject("rel_relacaoprecatorios"), Global.System.Byte())

            Dim parameters As New Dictionary(Of String, Object)
            ' Convert.ToInt16 throws for non-numeric text or a value above 32767. The Catch below
            ' then shows the message. The year also goes into the file name as typed, so 2023
            ' gives relacaoprecatorios_2023.pdf.
            parameters.Add("ANO", Convert.ToInt16(mskAno.Text))

            ' Opened by its type as the program opens its files (Mono's Process.Start reaches no viewer).
            supAbreArquivo(Me, StimulsoftHelper.GeneratePDF(stiReportBuffer, New Object() {Convert.ToInt16(mskAno.Text)}, "ANO", String.Format("{0}Impressoes\\relacaoprecatorios_{1}.pdf", AppDomain.CurrentDomain.BaseDirectory, mskAno.Text), connectionString, "PPA", "PPA", parameters, False))

        Catch ex As Exception
            supSMsgBox(ex.Message, vbCritical)
            Exit Sub

        End Try

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Try

            mskAno.Clear()
            supVoltaCampo(mskAno)

        Catch ex As Exception
            supSMsgBox(ex.Message, vbCritical)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty string when any INI value is blank or an exception occurs. An exception is
    ''' also reported to the user.
    ''' </summary>
    Private Function MontarConexaoBancoPPA() As String
        Try

            Dim driver As String = BuscaDadosConexao("DRIVER")
            Dim server As String = BuscaDadosConexao("SERVER")
            Dim database As String = BuscaDadosConexao("DATABASE")
            Dim user As String = BuscaDadosConexao("UID")
            Dim pwd As String = BuscaDadosConexao("PWD")

            If String.IsNullOrWhiteSpace(driver) OrElse
               String.IsNullOrWhiteSpace(server) OrElse
               String.IsNullOrWhiteSpace(database) OrElse
               String.IsNullOrWhiteSpace(user) OrElse
               String.IsNullOrWhiteSpace(pwd) Then
                Return String.Empty
            End If

            ' Only the password is decoded, by supDescriptografaXOR, which is passed the user name
            ' as its second argument.
            Return String.Format("DRIVER={0};SERVER={1};DATABASE={2};UID={3};PWD={4};", driver, server, database, user, supDescriptografaXOR(pwd, user))

        Catch ex As Exception
            supSMsgBox(ex.Message, vbCritical)
            Exit Try

        End Try

        ' Reached only after the Catch above.
        Return String.Empty

    End Function

    Private Function BuscaDadosConexao(chave As String) As String

        ' Buffer of 128 spaces. GetPrivateProfileString writes the value into it and returns the
        ' number of characters copied, and longer values come back truncated.
        Dim returnValue As String = Space(128)
        Dim resultado As Integer

        resultado = GetPrivateProfileString("BASEPPA", chave, "", returnValue, 128, Path.Combine(Application.StartupPath, "PCCETIL.INI"))

        ' A missing or empty key yields 0 because the default is "", so the caller sees an empty
        ' string.
        If resultado <= 0 Then
            Return String.Empty
        End If

        ' Cuts off the space padding that follows the copied characters.
        Return returnValue.Substring(0, resultado)

    End Function

End Class
