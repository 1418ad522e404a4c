''' <summary>
''' Holds the text of the triggering fact for a tax, keyed by the tax's registration type, tax code
''' and entry date, and reads or writes it through FundamentoLegalTributoDAL. funGetFundamentoLegal
''' queries by those three keys and, when a row exists, builds a new instance through
''' subCarregaFundamentoLegal. funGrava queries with the keys taken from its own Tributo and
''' DataLancamento, then inserts when nothing is found and updates otherwise. Both return True once
''' the query and any write succeed, found row or not.
''' </summary>
Class FundamentoLegalTributoBLL

    ''' <summary>
    ''' Has no default object; funGrava reads Tributo.TipoCadastro and Tributo.Codigo, so Tributo
    ''' must be set, directly or by subCarregaFundamentoLegal, before saving.
    ''' </summary>
    Private glfObjTributo As TributoBLL
    Private glfdtLancamento As Date
    Private glfdsFatoGerador As String = ""

    Public Property Tributo() As TributoBLL
        Get
            Tributo = glfObjTributo
        End Get
        Set(ByVal Value As TributoBLL)
            glfObjTributo = Value
        End Set
    End Property

    Public Property DataLancamento() As Date
        Get
            DataLancamento = glfdtLancamento
        End Get
        Set(ByVal Value As Date)
            glfdtLancamento = Value
        End Set
    End Property

    Public Property FatoGerador() As String
        Get
            FatoGerador = glfdsFatoGerador
        End Get
        Set(ByVal Value As String)
            glfdsFatoGerador = Value
        End Set
    End Property

    Public Sub subCarregaFundamentoLegal(ByVal parcdTipoCadastro As Short, _
                                         ByVal parcdTributo As Short, _
                                         ByVal pardtLancamento As Date, _
                                         ByVal pardsFatoGerador As String)
        ' A new TributoBLL replaces any tax object already held, so a TributoBLL shared with other
        ' code is not modified by this load.
        Tributo = New TributoBLL
        Tributo.TipoCadastro = parcdTipoCadastro
        Tributo.Codigo = parcdTributo
        DataLancamento = pardtLancamento
        FatoGerador = pardsFatoGerador
    End Sub

    ''' <summary>
    ''' True means the query ran, not that a row was found; with no row the ByRef output is left
    ''' untouched.
    ''' </summary>
    Public Function funGetFundamentoLegal(ByVal parcdTipoCadastro As Short, _
                                          ByVal parcdTributo As Short, _
                                          ByVal pardtLancamento As Date, _
                                          ByRef parObjFundamentoLegalTributo As FundamentoLegalTributoBLL) As Boolean

        funGetFundamentoLegal = False

        Dim objFundamentoLegalDAL As New FundamentoLegalTributoDAL
        Dim objRS As New LannoLia.clsContainer

        If objFundamentoLegalDAL.funGetFundamentoLegal(parcdTipoCadastro, parcdTributo, pardtLancamento, objRS) = True Then

            If objRS.EOF = False Then

                parObjFundamentoLegalTributo = New FundamentoLegalTributoBLL

                ' Only dsFatoGerador comes from the row; the three keys are taken from the
                ' arguments.
                parObjFundamentoLegalTributo.subCarregaFundamentoLegal(parcdTipoCadastro, parcdTributo, pardtLancamento, _
                                                                       objRS.FieldByName("dsFatoGerador").AsString)

            End If

            funGetFundamentoLegal = True

        End If

        objFundamentoLegalDAL = Nothing

        objRS = Nothing

    End Function

    ''' <summary>
    ''' Upsert keyed on the tax's registration type, its code and the entry date, all read from this
    ''' instance.
    ''' </summary>
    Public Function funGrava() As Boolean

        funGrava = False

        Dim objFundamentoLegalDAL As New FundamentoLegalTributoDAL
        Dim objRS As New LannoLia.clsContainer

        If objFundamentoLegalDAL.funGetFundamentoLegal(Tributo.TipoCadastro, Tributo.Codigo, DataLancamento, objRS) = True Then

            If objRS.EOF = True Then

                ' Either write failure leaves through Exit Function with the result still False.
                If objFundamentoLegalDAL.funInsere(Me) = False Then
                    Exit Function
                End If

            Else

                If objFundamentoLegalDAL.funAtualiza(Me) = False Then
                    Exit Function
                End If

            End If

            funGrava = True

        End If

        objFundamentoLegalDAL = Nothing

        objRS = Nothing

    End Function

End Class
