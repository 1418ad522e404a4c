Option Strict On
Option Explicit On

Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarAlteracaoResposta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private sucessoField As Boolean
        
        Private mensagemField As String
        
        Private hashCabecalhoField As String
        
        Private hashMovimentacoesField As String
        
        Private hashDocumentosField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property sucesso() As Boolean
            Get
                Return Me.sucessoField
            End Get
            Set
                Me.sucessoField = value
                Me.RaisePropertyChanged("sucesso")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
                Me.RaisePropertyChanged("mensagem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property hashCabecalho() As String
            Get
                Return Me.hashCabecalhoField
            End Get
            Set
                Me.hashCabecalhoField = value
                Me.RaisePropertyChanged("hashCabecalho")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property hashMovimentacoes() As String
            Get
                Return Me.hashMovimentacoesField
            End Get
            Set
                Me.hashMovimentacoesField = value
                Me.RaisePropertyChanged("hashMovimentacoes")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property hashDocumentos() As String
            Get
                Return Me.hashDocumentosField
            End Get
            Set
                Me.hashDocumentosField = value
                Me.RaisePropertyChanged("hashDocumentos")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
