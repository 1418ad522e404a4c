Option Strict On
Option Explicit On

Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")>  _
    Public Class tipoConsultarAvisosPendentes
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idRepresentadoField As String
        
        Private idConsultanteField As String
        
        Private senhaConsultanteField As String
        
        Private dataReferenciaField As String
        
        Private dataFimReferenciaField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property idRepresentado() As String
            Get
                Return Me.idRepresentadoField
            End Get
            Set
                Me.idRepresentadoField = value
                Me.RaisePropertyChanged("idRepresentado")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property idConsultante() As String
            Get
                Return Me.idConsultanteField
            End Get
            Set
                Me.idConsultanteField = value
                Me.RaisePropertyChanged("idConsultante")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property senhaConsultante() As String
            Get
                Return Me.senhaConsultanteField
            End Get
            Set
                Me.senhaConsultanteField = value
                Me.RaisePropertyChanged("senhaConsultante")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property dataReferencia() As String
            Get
                Return Me.dataReferenciaField
            End Get
            Set
                Me.dataReferenciaField = value
                Me.RaisePropertyChanged("dataReferencia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property dataFimReferencia() As String
            Get
                Return Me.dataFimReferenciaField
            End Get
            Set
                Me.dataFimReferenciaField = value
                Me.RaisePropertyChanged("dataFimReferencia")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
