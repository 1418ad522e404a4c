''' <summary>
''' Carries TipoCadastro, Codigo and Descricao, and can look one up by its two codes through
''' TributoDAL. FundamentoLegalTributoBLL uses it as its Tributo, and
''' ControllerFLTributo.funGetTributo calls the lookup.
''' </summary>
Friend Class TributoBLL

#Region " Fields "

    Private glfcdTipoCadastro As Short
    Private glfcdTributo As Short
    Private glfdsTributo As String = ""

#End Region

#Region " Properties "

    Public Property TipoCadastro() As Short
        Get
            TipoCadastro = glfcdTipoCadastro
        End Get

        Set(ByVal value As Short)
            glfcdTipoCadastro = value
        End Set
    End Property

    Public Property Codigo() As Short
        Get
            Codigo = glfcdTributo
        End Get

        Set(ByVal value As Short)
            glfcdTributo = value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Descricao = glfdsTributo
        End Get

        Set(ByVal value As String)
            glfdsTributo = value
        End Set
    End Property

#End Region

#Region " Public Function "

    ''' <summary>
    ''' Uses a new DAL and container on each call. When the query succeeds with a row, parOutTributo
    ''' is replaced by a new object carrying the given codes and dsTributo. When no row matches, it
    ''' is left untouched yet True is still returned, so only a failed query returns False.
    ''' </summary>
    Public Function funGetTributo(ByVal parcdTipoCadastro As Short, ByVal parcdTributo As Short, ByRef parOutTributo As TributoBLL) As Boolean

        funGetTributo = False

        Dim objTributoDAL As New TributoDAL
        Dim objContainer As New LannoLia.clsContainer

        If objTributoDAL.funGetTributo(parcdTipoCadastro, parcdTributo, objContainer) Then
            If Not objContainer.EOF Then
                parOutTributo = New TributoBLL
                parOutTributo.TipoCadastro = parcdTipoCadastro
                parOutTributo.Codigo = parcdTributo
                parOutTributo.Descricao = objContainer.FieldByName("dsTributo").AsString
            End If
            funGetTributo = True
        End If
        objContainer = Nothing

    End Function

#End Region

End Class
