''' <summary>
''' Represents a person with code, name, legal-nature letter, CPF or CNPJ number, birth date and a
''' disability flag, and owns a PessoaDAL used for the existence check. funCNPJCPF turns the numeric
''' document into fixed-width text chosen by the legal-nature letter, optionally punctuated.
''' subCarregaPessoa fills all fields in one call, and Dispose releases the DAL reference.
''' </summary>
Class PessoaBLL : Implements IDisposable

    Private glfcdPessoa As Integer
    Private glfnaPessoa As String = ""
    ''' <summary>
    ''' Holds at most one character because the setter keeps only the first; funCNPJCPF compares it
    ''' with "F" and "J".
    ''' </summary>
    Private glfinNaturezaJuridica As String = ""
    ''' <summary>
    ''' Stored as a number, so leading zeros are lost and funCNPJCPF restores them by padding.
    ''' </summary>
    Private glfnrCnpjCpf As Double
    Private glfdtNascimento As Date
    Private glfinDeficienteFisico As Boolean

    Private glfobjPessoaDAL As New PessoaDAL

    Private Sub Class_Initialize_VB6()
    End Sub

    Private Sub Class_Terminate_VB6()
        glfobjPessoaDAL = Nothing
    End Sub

    Public Property cdPessoa() As Integer
        Get
            cdPessoa = glfcdPessoa
        End Get
        Set(ByVal Value As Integer)
            glfcdPessoa = Value
        End Set
    End Property

    Public Property naPessoa() As String
        Get
            naPessoa = glfnaPessoa
        End Get
        Set(ByVal Value As String)
            glfnaPessoa = Value
        End Set
    End Property

    Public Property inNaturezaJuridica() As String
        Get
            inNaturezaJuridica = glfinNaturezaJuridica
        End Get
        Set(ByVal Value As String)
            ' Left keeps only the first character: "Fisica" becomes "F" and "" stays "". Case is
            ' kept, so "f" will not match "F" in funCNPJCPF.
            glfinNaturezaJuridica = Left(Value, 1)
        End Set
    End Property

    Public Property nrCnpjCpf() As Double
        Get
            nrCnpjCpf = glfnrCnpjCpf
        End Get
        Set(ByVal Value As Double)
            glfnrCnpjCpf = Value
        End Set
    End Property

    Public Property dtNascimento() As Date
        Get
            dtNascimento = glfdtNascimento
        End Get
        Set(ByVal Value As Date)
            glfdtNascimento = Value
        End Set
    End Property

    Public Property inDeficienteFisico() As Boolean
        Get
            inDeficienteFisico = glfinDeficienteFisico
        End Get
        Set(ByVal Value As Boolean)
            glfinDeficienteFisico = Value
        End Set
    End Property

    ''' <summary>
    ''' Omitted arguments reset fields to "", 0, False or #12/30/1899# instead of keeping earlier
    ''' values; the name setter still cuts the nature to one letter.
    ''' </summary>
    Public Sub subCarregaPessoa(ByVal parcdPessoa As Integer, _
                                Optional ByVal parnaPessoa As String = "", _
                                Optional ByVal parinNaturezaJuridica As String = "", _
                                Optional ByVal parnrCnpjCpf As Double = 0, _
                                Optional ByVal pardtNascimento As Date = #12/30/1899#, _
                                Optional ByVal parinDeficienteFisico As Boolean = False)
        cdPessoa = parcdPessoa
        naPessoa = parnaPessoa
        inNaturezaJuridica = parinNaturezaJuridica
        nrCnpjCpf = parnrCnpjCpf
        dtNascimento = pardtNascimento
        inDeficienteFisico = parinDeficienteFisico
    End Sub

    Public Function funExistePessoa(ByRef parOutErro As Boolean) As Boolean
        funExistePessoa = glfobjPessoaDAL.funExistePessoa(Me, parOutErro)
    End Function


    ''' <summary>
    ''' Returns text only for "F" or "J"; for any other letter no branch assigns the result, so the
    ''' function returns Nothing.
    ''' </summary>
    Public Function funCNPJCPF(ByVal parPontuacao As Boolean) As String

        If inNaturezaJuridica = "F" Then

            ' Pads to 11 digits: a value of 123456789 has length 9, gets "00" in front and becomes
            ' "00123456789".
            funCNPJCPF = VBLibrary.VB6Methods.String6(11 - VBLibrary.VB6Methods.Len6(CStr(nrCnpjCpf)), "0") & CStr(nrCnpjCpf)

            If parPontuacao Then
                ' Groups 3-3-3 with a 2-digit tail: "00123456789" becomes "001.234.567-89".
                funCNPJCPF = Left(funCNPJCPF, 3) & "." & _
                             Mid(funCNPJCPF, 4, 3) & "." & _
                             Mid(funCNPJCPF, 7, 3) & "-" & _
                             Right(funCNPJCPF, 2)
            End If

        ElseIf inNaturezaJuridica = "J" Then

            ' Pads to 14 digits the same way; a 12-digit value gets "00" in front.
            funCNPJCPF = VBLibrary.VB6Methods.String6(14 - VBLibrary.VB6Methods.Len6(CStr(nrCnpjCpf)), "0") & CStr(nrCnpjCpf)

            If parPontuacao Then
                ' Groups 2-3-3-4 with a 2-digit tail: "01234567000189" becomes
                ' "01.234.567/0001-89".
                funCNPJCPF = Left(funCNPJCPF, 2) & "." & _
                             Mid(funCNPJCPF, 3, 3) & "." & _
                             Mid(funCNPJCPF, 6, 3) & "/" & _
                             Mid(funCNPJCPF, 9, 4) & "-" & _
                             Right(funCNPJCPF, 2)
            End If

        End If

    End Function
    Public Sub New()
        MyBase.New()
        Class_Initialize_VB6()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The disposing flag is not checked; the call only drops the DAL reference.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Class_Terminate_VB6()
    End Sub
End Class
